/*
 * Reads one stored record from a meter that keeps both glucose and blood-pressure readings.
 * GetRecord sends two seven-byte commands, 0x25 and then 0x26, for the same record index and user.
 * It joins bytes 2..5 of each eight-byte reply into one eight-byte block and hands that block to
 * BloodGlucose2in1 or BloodPressure, depending on one flag bit. Timing and retry settings go to
 * the connection through the base constructor. The base class's list methods call GetRecord once
 * per index.
 */
using log4net;
using TeldaLor.BLE_PcLink.Connection;
using TeldaLor.BLE_PcLink.Meter.Record;

namespace TeldaLor.BLE_PcLink.Meter
{
    public class GenBgmAndBpmMeter : AbstractMeter
    {
        public GenBgmAndBpmMeter(AbstractConnection connection) : base(connection)
        {
        
        }

        public GenBgmAndBpmMeter(AbstractConnection connection, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection,txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
        
        }

        public override AbstractRecord GetRecord(int recIndex, MeterUserNo userNo)
        {
            int recHead = 0;
            int recTail = 0;

            // Indexes above 255 are split into a low byte and a high byte, e.g. 300 (0x12C) gives
            // head 0x2C (44) and tail 1; smaller indexes keep tail 0.
            if (recIndex > 255)
            {
                recHead = recIndex & 0xff;
                recTail = recIndex >> 8;

            }
            else
            {
                recHead = recIndex;
            }

            // Single-user meters, which report user number 0 or 1, are always addressed as the
            // current user; the first call may send the 0x24 info command, which GetMeterInfo then
            // caches.
            if (IsSingleUserMeter())
            {
                userNo = MeterUserNo.CurrentUser;
            }

            byte[] tx7cmd = { 0x51, 0x25, 0, 0, 0, //record num low byte
                                                    0, 0xa3 };
            tx7cmd[2] = (byte)recHead;
            tx7cmd[3] = (byte)recTail;
            tx7cmd[5] = (byte)userNo;

            byte[] rx25cmd = connection.SendAndReceive(tx7cmd, 8);



            //***************************************************************
            // RX : 0x26
            //***************************************************************
            tx7cmd = new byte[]{  0x51, 0x26, 0, 0, 0,
                                                    0, 0xa3  };

            // The 0x26 command repeats the same index and user bytes, so its reply is the second
            // half of the same record.
            tx7cmd[2] = (byte)recHead;
            tx7cmd[3] = (byte)recTail;
            tx7cmd[5] = (byte)userNo;

            byte[] rx26cmd = connection.SendAndReceive(tx7cmd, 8);
            //***************************************************************
            // Combine 0x25 and 0x26
            //***************************************************************
            byte[] dataArray = new byte[8];
            // Bytes 2..5 of each reply are the payload, and the 0x25 half goes first, so the
            // parsers find the packed date and time at 0..3 and the values at 4..7.
            dataArray[0] = rx25cmd[2];
            dataArray[1] = rx25cmd[3];
            dataArray[2] = rx25cmd[4];
            dataArray[3] = rx25cmd[5];
            dataArray[4] = rx26cmd[2];
            dataArray[5] = rx26cmd[3];
            dataArray[6] = rx26cmd[4];
            dataArray[7] = rx26cmd[5];

            // bit 7 of the third data byte decides whether it is Glucose or BP
            if ((dataArray[2] & 0x80) / (0x80) == 0)
            {
                return new BloodGlucose2in1(dataArray);
            }
            else
            {
                // For a set bit, BloodPressure reads bit 6 of this same byte as its arrhythmia
                // flag; both parsers take only the byte's low six bits as the minute.
                return new BloodPressure(dataArray);
            }
        }
    }

}

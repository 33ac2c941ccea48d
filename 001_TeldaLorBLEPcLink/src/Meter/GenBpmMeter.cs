/*
 * Reads blood-pressure records by index and inherits every other meter operation from
 * AbstractMeter. GetRecord splits the index into low and high bytes (300 gives 0x2C, 0x01) and
 * forces CurrentUser on a single-user meter. It then sends two requests that differ only in their
 * second byte.
 */
using TeldaLor.BLE_PcLink.Meter.Record;
using TeldaLor.BLE_PcLink.Connection;

namespace TeldaLor.BLE_PcLink.Meter
{
    public class GenBpmMeter : AbstractMeter
    {
        public GenBpmMeter(AbstractConnection connection)
            : base(connection)
        {
        }

        public GenBpmMeter(AbstractConnection connection, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
        }

        public override AbstractRecord GetRecord(int recIndex, MeterUserNo userNo)
        {
            int subCmdLow = 0;
            int subCmdHigh = 0;
            if (recIndex > 0xFF)
            {
                subCmdLow = recIndex & 0xFF;
                subCmdHigh = recIndex >> 8;
            }
            else
            {
                subCmdLow = recIndex;
            }
            if (IsSingleUserMeter())
            {
                userNo = MeterUserNo.CurrentUser;
            }

            byte[] rec1 = connection.SendAndReceive(new byte[] { 0x51, 0x25, (byte)subCmdLow, (byte)subCmdHigh, 0x00, (byte)userNo, 0xA3 }, 8);
            byte[] rec2 = connection.SendAndReceive(new byte[] { 0x51, 0x26, (byte)subCmdLow, (byte)subCmdHigh, 0x00, (byte)userNo, 0xA3 }, 8);

            // Bytes 2-5 of each reply, first request first, make up the eight bytes that
            // BloodPressure decodes.
            return new BloodPressure(new byte[] { rec1[2], rec1[3], rec1[4], rec1[5], rec2[2], rec2[3], rec2[4], rec2[5] });
        }
    }
}

/*
 * Decodes one pulse-oximeter record from eight raw bytes and keeps those bytes for ToString. The
 * first four bytes hold a packed time stamp and the rest hold the readings.
 */
using System;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class Spo2Record : AbstractRecord
    {
        private int spo2Value;
        private int pulse;
        public int Spo2Value
        {
            get { return spo2Value; }
        }
        public int Pulse
        {
            get { return pulse; }
        }


        /// <summary>
        /// constructor that is used by GenSPO2Meter
        /// </summary>
        /// <param name="DataBytes"></param>
        public Spo2Record(byte[] DataBytes)
        {
            this.recordRawBytes = DataBytes;
            int msDate;
            int msMonth;
            int msYear;
            int msHour;
            int msMinute;
            // The month is bits 5-7 of byte 0 plus bit 0 of byte 1 as its fourth bit, so byte0
            // 0x4A with that bit set gives day 10 and month 2 + 8 = 10. Seconds are always 0, and
            // an out-of-range field makes the DateTime constructor throw.
            msMonth = (DataBytes[0] >> 5) + ((DataBytes[1] & 0x01) << 3);
            msDate = DataBytes[0] & 0x1F;
            msYear = (DataBytes[1] >> 1) + 2000;
            msMinute = DataBytes[2] & 0x3F;
            msHour = DataBytes[3] & 0x1F;

            this.measureDateTime = new DateTime(msYear, msMonth, msDate, msHour, msMinute, 00);
            // SpO2 is little-endian in bytes 4-5 and pulse is byte 7 alone; byte 6 is not read.
            this.spo2Value = DataBytes[5] * 256 + DataBytes[4];
            this.pulse = DataBytes[7];
        }


        public override string ToString()
        {
            return "MeasureTime:" + MeasureDateTime + ",SPO2:" + Spo2Value +
                ",Pulse:" + Pulse+ ",RawData:" + MeterCmdUtil.ConvertToHexString(recordRawBytes);
        }

    }
}

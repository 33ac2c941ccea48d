/*
 * Holds one thermometer reading: measuring time, object and ambient temperature, and measuring
 * site. One constructor takes already decoded values. The other decodes the eight bytes returned
 * by the meter's two record requests, reusing spare bits of the time fields to pick the site.
 * ToString prints all fields plus the raw bytes.
 */
using System;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    /// <summary>
    /// thermometer record object
    /// </summary>
    public class Temperature : AbstractRecord
    {
        private decimal objectTemperature;
        private decimal ambientTemperature;
        private TemperatureType objectType;

        private static readonly log4net.ILog log = log4net.LogManager.GetLogger(typeof(Temperature));


        /// <summary>
        /// constructor that is used by GenIrtMeter
        /// </summary>
        /// <param name="measureDateTime"></param>
        /// <param name="objectTemperature"></param>
        /// <param name="ambientTemperature"></param>
        /// <param name="objectType"></param>
        public Temperature(DateTime measureDateTime, decimal objectTemperature, decimal ambientTemperature, TemperatureType objectType)
        {
            // This constructor leaves recordRawBytes unset.
            this.measureDateTime = measureDateTime;
            this.objectTemperature = objectTemperature;
            this.ambientTemperature = ambientTemperature;
            this.objectType = objectType;
        }

        /// <summary>
        /// constructor that is used by ctTemperatureBcA1
        /// </summary>
        /// <param name="rx25Andrx26DataBytes"></param>
        public Temperature(byte[] rx25Andrx26DataBytes)
        {
            this.recordRawBytes = rx25Andrx26DataBytes;
            int msDate;
            int msMonth;
            int msYear;
            int msHour;
            int msMinute;
            // The time stamp is packed as in Spo2Record: day in bits 0-4 of byte 0, month split
            // across bits 5-7 of byte 0 and bit 0 of byte 1, and year as 2000 plus byte 1 shifted
            // right once. The minute is in bits 0-5 of byte 2 and the hour in bits 0-4 of byte 3.
            msMonth = (rx25Andrx26DataBytes[0] >> 5) + ((rx25Andrx26DataBytes[1] & 0x01) << 3);
            msDate = rx25Andrx26DataBytes[0] & 0x1F;
            msYear = (rx25Andrx26DataBytes[1] >> 1) + 2000;
            msMinute = rx25Andrx26DataBytes[2] & 0x3F;
            msHour = rx25Andrx26DataBytes[3] & 0x1F;

            this.measureDateTime = new DateTime(msYear, msMonth, msDate, msHour, msMinute, 00);
            // Both temperatures are little-endian tenths, and decimal division keeps the fraction,
            // so bytes 0x6D and 0x01 give 365 and then 36.5.
            this.objectTemperature = ((decimal)(rx25Andrx26DataBytes[5]) * 256 + rx25Andrx26DataBytes[4]) / 10;
            this.ambientTemperature = ((decimal)(rx25Andrx26DataBytes[7]) * 256 + rx25Andrx26DataBytes[6]) / 10;

            // The site reuses bits that the time masks skip: flag1 is bit 5 of byte 3 and flag2 is
            // bits 6-7 of byte 2, combined as flag1*4 + flag2 into 0..7. For example byte2 0x5E
            // (minute 30, flag2 1) and byte3 0x2A (hour 10, flag1 1) give 5, Room.
            int flag1 = (rx25Andrx26DataBytes[3] & 0x20) / 32;
            int flag2 = (rx25Andrx26DataBytes[2] & 0xC0) / 64;
            switch (flag1 * 4 + flag2)
            {//bit5  0:body  1:Object Surface
                #region Object Surface
                case 4:
                    this.objectType = TemperatureType.ObjectSurface;
                    break;
                case 5:
                    this.objectType = TemperatureType.Room;
                    break;
                #endregion

                #region Body
                case 0:
                    this.objectType = TemperatureType.Ear;
                    break;
                case 1:
                    this.objectType = TemperatureType.Forehead;
                    break;
                case 2:
                    this.objectType = TemperatureType.Rectal;
                    break;

                case 3:
                    this.objectType = TemperatureType.Armpit;
                    break;
                #endregion
                // Keys 6 and 7 have no case of their own and fall back to Ear.
                default:
                    this.objectType = TemperatureType.Ear;
                    break;
            }

        }
        public TemperatureType ObjectType
        {
            get { return objectType; }
        }

        public decimal ObjectTemperature
        {
            get { return objectTemperature; }
        }

        public decimal AmbientTemperature
        {
            get { return ambientTemperature; }
        }

        public override string ToString()
        {
            return "MeasureTime:" + MeasureDateTime + ",ObjectTemperature:" + ObjectTemperature +
                ",AmbientTemperature:" + AmbientTemperature + ",ObjectType:" + ObjectType+ ",RawData:"+MeterCmdUtil.ConvertToHexString(recordRawBytes);      
        }
    }
}

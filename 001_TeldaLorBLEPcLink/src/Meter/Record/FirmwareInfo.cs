/*
 * Holds firmware details with read-only properties: the build date as year, month and day strings
 * and two integer revision numbers. AbstractMeter.GetFirmwareInfo fills it with zero-padded text,
 * four digits for the year and two each for month and day, so a month of 3 is stored as "03".
 */
using System;
using log4net;




namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class FirmwareInfo
    {
        private int firmwareRev;
        private int maskRev;
        private String year;
        private String month;
        private String day;

        public FirmwareInfo(String year, String month, String day, int maskRev, int firmwareRev)
        {
            this.year = year;
            this.month = month;
            this.day = day;
            this.maskRev = maskRev;
            this.firmwareRev = firmwareRev;

        }

        public String Year
        {

            get { return year; }
        }

        public String Month
        {

            get { return month; }
        }

        public String Day
        {

            get { return day; }
        }

        public int MaskRev
        {

            get { return maskRev; }
        }

        public int FirmwareRev
        {

            get { return firmwareRev; }
        }
    }

}

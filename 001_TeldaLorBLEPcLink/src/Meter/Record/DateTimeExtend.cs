using System;

using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    /// <summary>
    /// An extension of C# DateTime class
    /// </summary>
    public static class DateTimeExtend
    {
        /// <summary>
        /// Get current DateTime Class with No seconds
        /// </summary>
        /// <returns></returns>
        public static DateTime ToNormalTime(DateTime time)
        {
            // Seconds are set to 0, and sub-second parts are dropped too, because the constructor
            // takes no milliseconds.
            return new DateTime(time.Year, time.Month, time.Day, time.Hour, time.Minute, 0);
        }

        /// <summary>
        /// Get current DateTime class
        /// </summary>
        /// <returns></returns>
        public static DateTime Now()
        {
            return DateTime.Now;
        }

        /// <summary>
        /// Get current DateTime Class with No seconds
        /// </summary>
        /// <returns></returns>
        public static DateTime Now_NoSecond()
        {
            // DateTime.Now is read once, so all fields come from the same instant.
            DateTime now = DateTime.Now;
            return new DateTime(now.Year, now.Month, now.Day, now.Hour, now.Minute, 0);
        }
    }
}

using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    /// <summary>
    /// Real-time Spo2Record Class
    /// </summary>
    public class Spo2RealTimeRecord
    {
        /// <summary>
        /// Holds values exactly as decoded by the caller, with no range checks.
        /// </summary>
        private int spo2Value;
        private int pulse;

        #region Read-Only Properties

        public int Spo2Value
        {
            get { return spo2Value; }
        }

        public int Pulse
        {
            get { return pulse; }
        }
        #endregion


        /// <summary>
        /// Constructor for Spo2RealTimeRecord
        /// </summary>
        /// <param name="spo2Value">Spo2 value</param>
        /// <param name="pulse">Pulse value</param>
        public Spo2RealTimeRecord(int spo2Value, int pulse)
        {
            this.spo2Value = spo2Value;
            this.pulse = pulse;
        }

    }
}

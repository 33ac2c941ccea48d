/*
 * Parses one monitor packet. Byte 3 is the status: 0x30 means Normal, 0x10 means finger_off, and
 * any other value maps to NA. Byte 2 is the SpO2 value and byte 4 the pulse, each from 0 to 255.
 * The array needs at least five bytes, or indexing throws.
 */
using System;

using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class Spo2Monitor
    {
        public enum MeasureStatus { Normal, finger_off, NA };

        private MeasureStatus measure;
        private int spo2Value;
        private int pulse;

        #region Read-Only Properties

        public MeasureStatus MeasureType
        {
            get { return measure; }
        }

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
        /// Constructor for Spo2Monitor
        /// </summary>
        /// <param name="DataBytes">Recept Data Value</param>
        public Spo2Monitor(byte[] DataBytes)
        {
            if (DataBytes[3] == 0x30)
                measure = MeasureStatus.Normal;
            else if (DataBytes[3] == 0x10)
                measure = MeasureStatus.finger_off;
            else
                measure = MeasureStatus.NA;

            spo2Value = Convert.ToInt32(DataBytes[2]);
            pulse = Convert.ToInt32(DataBytes[4]);

        }

    }
}

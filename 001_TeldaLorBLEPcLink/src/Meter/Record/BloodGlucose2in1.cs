/*
 * Turns the eight-byte glucose block, which GenBgmAndBpmMeter builds from its 0x25 and 0x26 reply
 * payloads, into a record; a second constructor stores values directly. The layout matches
 * BloodGlucose: packed date and time in bytes 0..3, little-endian glucose in 4..5, ambient in 6,
 * and the code number and flag bits in 7. Unlike BloodGlucose, BloodPara2 is fixed to Glucose, and
 * the byte constructor classifies the reading against a 20..600 range. The value constructor sets
 * no status.
 */
using System;
using log4net;
using TeldaLor.BLE_PcLink.Exceptions;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class BloodGlucose2in1 : AbstractRecord
    {
        private static readonly ILog log = LogManager.GetLogger(typeof(BloodGlucose));

        private int glucose;

        private int codeNo;

        private BloodParameter1 _bloodPara1; 

        private BloodParameter2 _bloodPara2; 

        private int ambient;

        private BloodMeasuredStatus _measuredStatus;

        /// <summary>
        /// These are inclusive limits for a Normal reading; lower values count as Low and higher
        /// ones as High.
        /// </summary>
        private int _SpecGlucoseLow = 20;
        private int _SpecGlucoseHigh = 600;


        public BloodGlucose2in1(DateTime measureDateTime, int glucose, int codeNo, BloodParameter1 mBloodPara1, BloodParameter2 mBloodPara2, int ambient)
        {
            this.measureDateTime = measureDateTime;
            this.glucose = glucose;
            this.codeNo = codeNo;
            this._bloodPara1 = mBloodPara1;
            this._bloodPara2 = mBloodPara2;
            this.ambient = ambient;
        }

        public BloodGlucose2in1(byte[] rx25Andrx26DataBytes)
        {

            this.recordRawBytes = rx25Andrx26DataBytes;

            int day = rx25Andrx26DataBytes[0] & 0x1F;
            int month = ((rx25Andrx26DataBytes[0] & 0xE0) >> 5) + ((rx25Andrx26DataBytes[1] & 0x01) << 3);
            int year = (rx25Andrx26DataBytes[1] >> 1) + 2000;
            // The minute uses the low six bits of byte 2, so bit 7, which GenBgmAndBpmMeter tests
            // to pick this class, plays no part here.
            int minute = rx25Andrx26DataBytes[2] & 0x3f;
            int hour = rx25Andrx26DataBytes[3] & 0x1f;

            this.measureDateTime = new DateTime(year, month, day, hour, minute, 0);
            // E.g. byte 4 = 0x2C and byte 5 = 0x01 give 0x12C, which is 300.
            this.glucose = rx25Andrx26DataBytes[5] * 256 + rx25Andrx26DataBytes[4];
            this.codeNo = rx25Andrx26DataBytes[7] & 0x3f;
            this.ambient = rx25Andrx26DataBytes[6];

            // The top two bits of byte 7, which the 0x3f code-number mask leaves out, give 0..3,
            // and each value has its own case.
            switch ((rx25Andrx26DataBytes[7] & 0xc0) / 64)
            {
                case 0:
                    this._bloodPara1 = BloodParameter1.Gen;
                    break;
                case 1:
                    this._bloodPara1 = BloodParameter1.AC;
                    break;
                case 2:
                    this._bloodPara1 = BloodParameter1.PC;
                    break;
                case 3:
                    this._bloodPara1 = BloodParameter1.QC;
                    break;
                default:
                    this._bloodPara1 = BloodParameter1.Gen;
                    break;
            }

            this._bloodPara2 = BloodParameter2.Glucose;

            // The checks run in order, so 65535 and 255 are marked Invalid first even though 255
            // lies inside the normal range; e.g. 15 is Low, 120 is Normal and 601 is High.
            if (glucose == 65535 || glucose == 255) _measuredStatus = BloodMeasuredStatus.Invalid; else
            if (glucose >= _SpecGlucoseLow && glucose <= _SpecGlucoseHigh) _measuredStatus = BloodMeasuredStatus.Normal; else
            if (glucose < _SpecGlucoseLow) _measuredStatus = BloodMeasuredStatus.Low; else
            if (glucose > _SpecGlucoseHigh) _measuredStatus = BloodMeasuredStatus.High; else
                _measuredStatus = BloodMeasuredStatus.Invalid; 

        }

        public int Glucose
        {
            get { return glucose; }
        }


        public BloodParameter1 BloodPara1
        {
            get { return _bloodPara1; }
        }


        public BloodParameter2 BloodPara2
        {
            get { return _bloodPara2; }
        }


        public int CodeNo
        {
            get { return codeNo; }
        }

        public int Ambient
        {
            get { return ambient; }
        }

        public BloodMeasuredStatus MeasuredStatus
        {
            get { return _measuredStatus; }
            set { _measuredStatus = value; }
        }

        public override String ToString()
        {
            return "MeasureTime:" + MeasureDateTime +
                ",Glucose:" + Glucose +
                ",CodeNo:" + CodeNo +
                ",BloodPara1:" + _bloodPara1 +
                ",BloodPara2:" + _bloodPara2 +
                ",Ambient:" + Ambient +
                ",RawData:" + MeterCmdUtil.ConvertToHexString(recordRawBytes);
        }
 
    }

}

/*
 * Turns an eight-byte glucose record into time, value, code number, ambient byte and two parameter
 * enums; a second constructor takes those values directly. Bytes 0..3 hold the packed date and
 * time plus a 3-bit type field. Bytes 4..5 hold the little-endian value, byte 6 the ambient byte,
 * and byte 7 the code number together with flag bits. MeasuredStatus is set only through its
 * setter.
 */
using System;
using log4net;
using TeldaLor.BLE_PcLink.Exceptions;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class BloodGlucose : AbstractRecord
    {
        private static readonly ILog log = LogManager.GetLogger(typeof(BloodGlucose));

        private int _value;

        private int codeNo;

        private BloodParameter1 _bloodPara1;

        private BloodParameter2 _bloodPara2;

        private int ambient;

        private BloodMeasuredStatus _measuredStatus;
        

        public BloodGlucose(DateTime measureDateTime, int mValue, int codeNo, BloodParameter1 mbloodPara1, BloodParameter2 mbloodPara2, int ambient)
        {
            this.measureDateTime = measureDateTime; 
            this._value = mValue;
            this.codeNo = codeNo;
            this._bloodPara1 = mbloodPara1;
            this._bloodPara2 = mbloodPara2;
            this.ambient = ambient;
        }

        public BloodGlucose(byte[] rx25Andrx26DataBytes)
        {
            int bloodType = 0;

            this.recordRawBytes = rx25Andrx26DataBytes;

            // Day is bits 0..4 of byte 0; month is bits 5..7 of byte 0 plus bit 0 of byte 1 as its
            // top bit; the year offset is byte 1's upper seven bits. E.g. byte 0 = 0x6F gives day
            // 15 and month 3, and byte 1 = 0x30 gives year offset 24.
            int day = rx25Andrx26DataBytes[0] & 0x1f;
            int month = ((rx25Andrx26DataBytes[0] & 0xe0) >> 5) + ((rx25Andrx26DataBytes[1] & 0x01) << 3);
            int year = (rx25Andrx26DataBytes[1] >> 1) + 2000;
            int minute = rx25Andrx26DataBytes[2] & 0x3f;
            int hour = rx25Andrx26DataBytes[3] & 0x1f;
            // The top three bits of byte 3 form a type field, and it is used only to turn Gen into
            // Exercise when its value is 4.
            bloodType = (rx25Andrx26DataBytes[3] & 0xE0) >> 5;

            // DateTime throws ArgumentOutOfRangeException for impossible fields, such as month 0
            // or day 0 from blank bytes, so such a record fails construction.
            this.measureDateTime = new DateTime(year, month, day, hour, minute, 0);
            // The value is little-endian with byte 5 high, e.g. byte 4 = 0x78 and byte 5 = 0x00
            // give 120.
            this._value = rx25Andrx26DataBytes[5] * 256 + rx25Andrx26DataBytes[4];
            // The code number is the low six bits of byte 7; bits 2..5, read below as chkW2, fall
            // inside the same mask, so those two fields share bits.
            this.codeNo = (rx25Andrx26DataBytes[7] & 0x3f);
            this.ambient = rx25Andrx26DataBytes[6];

            // chkW1 is bits 6..7 of byte 7 (0..3); chkW2 is bits 2..5 (0..15).
            int chkW1 = ((rx25Andrx26DataBytes[7] & 0xc0) / 64);
            int chkW2 = (rx25Andrx26DataBytes[7] & 0x3c) / 4;

            switch (chkW1)
            {
                // With both bits clear, the type field decides between Gen and Exercise, e.g. byte
                // 3 = 0x8A gives hour 10 and type 4, so the record becomes Exercise.
                case 0x0:
                    this._bloodPara1 = BloodParameter1.Gen;
                    if (bloodType == 4) this._bloodPara1 = BloodParameter1.Exercise;
                    break;
                case 0x1:
                    this._bloodPara1 = BloodParameter1.AC;
                    break;
                case 0x2:
                    this._bloodPara1 = BloodParameter1.PC;
                    break;
               case 0x3:
                    this._bloodPara1 = BloodParameter1.QC;
                    break;
                default:
                    this._bloodPara1 = BloodParameter1.QC;
                    break;
            }

            // chkW2 values not listed here leave BloodPara2 at its enum default.
            switch (chkW2)
            {
                case 0x0: this._bloodPara2 = BloodParameter2.Glucose; break;
                case 0x6: this._bloodPara2 = BloodParameter2.HCT; break;
                case 0x7: this._bloodPara2 = BloodParameter2.Ketone; break;
                case 0x8: this._bloodPara2 = BloodParameter2.UA; break;
                case 0x9: this._bloodPara2 = BloodParameter2.CHOL; break;
                case 0xb: this._bloodPara2 = BloodParameter2.HB; break;
                case 0xc: this._bloodPara2 = BloodParameter2.Lactate; break;
            }

        }

        public int Value
        {
            get { return _value; }
        }

        public BloodParameter1 BloodPara1
        {
            get{ return _bloodPara1;}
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
                ",Glucose:" + Value + 
                ",CodeNo:" + CodeNo +
                ",BloodPara1:" + _bloodPara1  +
                ",BloodPara2:" + _bloodPara2  +
                ",Status:" + _measuredStatus  +
                ",Ambient:" + Ambient +
                ",RawData:" + MeterCmdUtil.ConvertToHexString(recordRawBytes);
        }

    }

}

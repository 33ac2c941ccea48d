/*
 * Turns the eight-byte block that GenBgmAndBpmMeter picks for pressure (bit 7 of byte 2 set) into
 * time, systolic, mean, diastolic and pulse values, plus arrhythmia, heartbeat-status and average
 * flags; a second constructor stores the values directly. Each reading is one unsigned byte, so it
 * ranges from 0 to 255. The flags sit in the spare bits of the date and time bytes.
 */
using System;
using log4net;
using TeldaLor.BLE_PcLink.Exceptions;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class BloodPressure : AbstractRecord
    {
        private static readonly ILog log = LogManager.GetLogger(typeof(BloodPressure));

        private int systolic;

        private int diastolic;

        private int meanPreasure;

        private int pulse;

        private bool isArrhythmia;

        private IHBStatusEnum ihbStatus;

        private bool isAvg;



        public BloodPressure(DateTime measureDateTime,int systolic,int diastolic,
                                   int meanPreasure,int pulse,bool isArrhythmia,IHBStatusEnum ihb,bool isAvg)
        {
            this.measureDateTime = measureDateTime;
            this.systolic = systolic;
            this.diastolic = diastolic;
            this.meanPreasure = meanPreasure;
            this.pulse = pulse;
            this.isArrhythmia = isArrhythmia;
            this.ihbStatus = ihb;
            this.isAvg = isAvg;
        }

        public BloodPressure(byte[] rx25Andrx26DataBytes)
        {

            this.recordRawBytes = rx25Andrx26DataBytes;

            int day = rx25Andrx26DataBytes[0] & 0x1F;
            // Shifting all of byte 0 right by five gives the same month bits as masking with 0xE0
            // first, because a byte holds only eight bits.
            int month = (rx25Andrx26DataBytes[0] >> 5) + ((rx25Andrx26DataBytes[1] & 0x01) << 3);
            int year = (rx25Andrx26DataBytes[1] >> 1) + 2000;
            int minute = rx25Andrx26DataBytes[2] & 0x3f;
            int hour = rx25Andrx26DataBytes[3] & 0x1f;

            this.measureDateTime = new DateTime(year, month, day, hour, minute, 0);
            // The byte order is systolic, mean, diastolic and pulse at positions 4, 5, 6 and 7, so
            // the mean comes before the diastolic value.
            this.systolic = rx25Andrx26DataBytes[4];
            this.diastolic = rx25Andrx26DataBytes[6];
            this.meanPreasure = rx25Andrx26DataBytes[5];
            this.pulse = rx25Andrx26DataBytes[7];
            // Bits 0..5 of byte 2 are the minute and bit 6 is the arrhythmia flag, e.g. 0x9E gives
            // minute 30 without arrhythmia and 0xDE gives minute 30 with it.
            if ((rx25Andrx26DataBytes[2] & 0x40) / 0x40 == 1)
            {
                this.isArrhythmia = true;
            }
            // Hour uses bits 0..4 of byte 3, bits 5..6 pick one of four statuses and bit 7 marks
            // an average, e.g. 0xA8 gives hour 8, TachycardiaOrBradycardia and IsAvg true.
            switch ((rx25Andrx26DataBytes[3] & 0x60) / 32)
            {
                case 0:
                    this.ihbStatus = IHBStatusEnum.Normal;
                    break;
                case 1:
                    this.ihbStatus = IHBStatusEnum.TachycardiaOrBradycardia;
                    break;
                case 2:
                    this.ihbStatus = IHBStatusEnum.VariedHeartRate;
                    break;
                case 3:
                    this.ihbStatus = IHBStatusEnum.AtrailFibrillation;
                    break;
            }
            if ((rx25Andrx26DataBytes[3] & 0x80) / 0x80 == 1)
            {
                isAvg = true;
            }
        }

        public int Systolic
        {
            get { return systolic; }
        }

        public int Diastolic
        {

            get { return diastolic; }
        }

        public int Pulse
        {
            get { return pulse; }
        }

        public int MeanPreasure
        {
            get { return meanPreasure; }
        }

        public bool IsArrhythmia
        {
            get { return isArrhythmia; }
        }

        public bool IsAvg
        {
            get { return isAvg; }
        }

        public IHBStatusEnum IHBStatus
        {
            get { return ihbStatus; }
        }

        public override String ToString()
        {
            return "MeasureTime:" + MeasureDateTime +
                  ",Systolic:" + Systolic + 
                  ",Diastolic:" + Diastolic + 
                  ",MAP:" + MeanPreasure + 
                  ",Pulse:" + Pulse +
                  ",Arrhy:" + IsArrhythmia + ",Avg:" + IsAvg + ",IHB:" + ihbStatus +
                  ",RawData:" + MeterCmdUtil.ConvertToHexString(recordRawBytes);
        }
 

    }
}

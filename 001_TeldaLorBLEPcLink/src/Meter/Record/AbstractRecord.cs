/*
 * Base for parsed meter records: subclasses store the raw byte block and the measurement time, and
 * this class exposes both and prints them, with the raw bytes in hex.
 */
using System;
using TeldaLor.BLE_PcLink.Exceptions;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public abstract partial class AbstractRecord
    {
        protected byte[] recordRawBytes;
        protected DateTime measureDateTime;
        public DateTime MeasureDateTime
        {
            get { return measureDateTime; }
        }

        public byte[] RecordRawBytes
        {
            get { return recordRawBytes; }
        }

        public override String ToString()
        {
            return "MeasureTime:" + MeasureDateTime +
                     ",RawData:" + MeterCmdUtil.ConvertToHexString(recordRawBytes);
        }

    }
}

/*
 * Unit choice with mgDL as 0, and measurement status codes where Invalid is -1 and Normal is 0.
 */
using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public enum BGUnitEnum
    {
        mgDL,
        mmolL,
    }

    public enum BloodMeasuredStatus
    {
        Normal = 0,
        Invalid = -1,
        Low = 1,
        High = 2,
        UnDefine = 3,
    }
}

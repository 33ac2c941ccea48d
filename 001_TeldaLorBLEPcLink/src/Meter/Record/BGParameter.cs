/*
 * BloodParameter2 uses explicit codes with gaps, from Glucose 0 through Lactate 12.
 * BloodParameter1 is byte-backed, with Gen through Exercise as 0 to 4.
 */
using log4net;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public enum BloodParameter2
    {
        Glucose = 0,
        HCT = 6,
        Ketone = 7,
        UA = 8,
        CHOL = 9,
        HB = 11,
        Lactate = 12,
    }

    public enum BloodParameter1 : byte
    {
         Gen,
         AC,
         PC,
         QC,
         Exercise
    }
}

/*
 * Status values numbered from 0 for Normal through 3 for AtrailFibrillation.
 */
using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public enum IHBStatusEnum
    {
        Normal,
        TachycardiaOrBradycardia,
        VariedHeartRate,
        AtrailFibrillation,

    }
}

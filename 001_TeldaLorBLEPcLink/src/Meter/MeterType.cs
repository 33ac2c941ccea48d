/*
 * Meter kinds, numbered 0 for BGandBP through 4 for SPO2.
 */
namespace TeldaLor.BLE_PcLink.Meter
{
    public enum MeterType
    {
        BGandBP,
        BG,
        BP,
        IRT,
        SPO2

    }
}

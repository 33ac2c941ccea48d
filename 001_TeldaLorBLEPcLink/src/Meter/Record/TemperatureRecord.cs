/*
 * Temperature kinds, from Ear as 0 to Room as 5, and TimeExpEnum with Exp24 as 0.
 */
using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public enum TemperatureType
    {
        Ear,
        Forehead,
        Rectal,
        Armpit,
        ObjectSurface,
        Room
    }

    public enum TimeExpEnum
    {
        Exp24,
        Exp12,
    }
}

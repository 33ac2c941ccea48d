/*
 * User slots, with CurrentUser as 0 and User1 through User4 as 1 to 4.
 */
using log4net;

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public enum MeterUserNo
    {
        CurrentUser,
        User1,
        User2,
        User3,
        User4,
    }
}

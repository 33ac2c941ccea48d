/*
 * Internal enum of two library variants, EndUser as 0 and Engineer as 1.
 */
using log4net;
namespace TeldaLor.BLE_PcLink.Config
{
    enum PcLinkLibVer
    {
        EndUser,
        Engineer,                
    }
}

/*
 * Fixes the library version setting at compile time to PcLinkLibVer.EndUser.
 */
using System;

namespace TeldaLor.BLE_PcLink.Config
{
    class PcLinkLibSetting
    {
        public const PcLinkLibVer Version = PcLinkLibVer.EndUser;

    }
}

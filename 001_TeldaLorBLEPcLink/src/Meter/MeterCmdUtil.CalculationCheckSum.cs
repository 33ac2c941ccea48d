/*
 * Sums every byte except the last two into a byte that wraps modulo 256, so an 8-byte packet adds
 * bytes 0 to 5. Arrays shorter than three bytes return 0.
 */
using log4net;
namespace TeldaLor.BLE_PcLink.Meter
{
    /// <summary>
    /// MeterCmdUtil
    /// </summary>
    public static partial class MeterCmdUtil
    {
        public static byte CalculationCheckSum(byte[] ReceiveCMD)
        {
            int ReceiveCMD_Count = ReceiveCMD.Length - 2;
            byte CheckSum = 0;
            for (int i = 0; i < ReceiveCMD_Count; i++)
            {
                CheckSum += ReceiveCMD[i];
            }
            return CheckSum;
        }
    }
}

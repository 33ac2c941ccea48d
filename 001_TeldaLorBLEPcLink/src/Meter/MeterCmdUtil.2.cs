using log4net;
namespace TeldaLor.BLE_PcLink.Meter
{
    /// <summary>
    /// MeterCmdUtil
    /// </summary>
    public static class MeterCmdUtil
    {
        /// <summary>
        /// Null gives false. The sum is compared with the second-to-last byte, and the last byte is
        /// not checked.
        /// </summary>
        public static bool IsDoLastByteCheckSumSuccess(byte[] receiveBytes)
        {
            bool isSuccess = false;
            if (receiveBytes != null)
            {
                if (MeterCmdUtil.CalculationCheckSum(receiveBytes) == receiveBytes[receiveBytes.Length - 2])
                {
                    isSuccess = true;
                }
                else
                {
                    isSuccess = false;
                }
            }
            return isSuccess;
        }

        public static byte CalculationCheckSum(byte[] ReceiveCMD)
        {
            // Sums every byte except the last two, wrapping modulo 256. For example, 0x51 + 0x47 +
            // 0x02 = 0x9A.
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

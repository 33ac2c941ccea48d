/*
 * Decodes two 12-bit samples from an 8-byte packet. Each sample is the low nibble of its high byte
 * shifted left 8, plus its low byte. For example, bytes 2 and 3 of 0x34, 0x12 give Wave1 0x234,
 * which is 564. Any other packet length leaves both samples at 0.
 */
using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class Spo2Wave
    {
        private int iWave_0;
        private int iWave_1;

        public int Wave0
        {
            get { return iWave_0; }
        }

        public int Wave1
        {
            get { return iWave_1; }
        }

        public Spo2Wave(byte[] DataBytes)
        {
            if (DataBytes.Length == 8)
            {
                iWave_1 = shift_L(DataBytes[3] & 0x0f, 8) + DataBytes[2];
                iWave_0 = shift_L(DataBytes[5] & 0x0f, 8) + DataBytes[4];
            }

        }



        private static int shift_L(int shift, int count)
        {
            int ret = shift;
            ret = ret << count;
            return ret;
        }

    }
}

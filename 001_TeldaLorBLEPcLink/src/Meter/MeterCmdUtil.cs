/*
 * Static helpers for command bytes: a hex formatter for logging, one- and two-byte additive
 * checksums, a fixed-pattern check for a 0x54 reply, and helpers that append or verify a trailing
 * one-byte checksum. The append and verify helpers both sum every byte before the checksum with
 * CalcOneByteCheckSum, so a command built by AppendOneByteCheckSumToCmd passes
 * IsDoLastByteCheckSumSuccess.
 */
using System;
using log4net;
using System.Text;
using TeldaLor.BLE_PcLink;
using TeldaLor.BLE_PcLink.Exceptions;

namespace TeldaLor.BLE_PcLink.Meter
{
    public static partial class MeterCmdUtil
    {
        public static String ConvertToHexString(byte[] cmd)
        {
            if (cmd == null)
            {
                // A null array formats as the text "null" rather than throwing, and an empty array
                // gives "[]".
                return "null";
            }
            StringBuilder sb = new StringBuilder("[");

            for (int i = 0; i < cmd.Length; i++)
            {
                // Each byte becomes two uppercase hex digits with commas between them, e.g. {0x51,
                // 0xA3} gives "[51,A3]".
                sb.Append(String.Format("{0:X2}", cmd[i]));
                if (i != cmd.Length - 1)
                {
                    sb.Append(",");
                }
            }
            sb.Append("]");
            return sb.ToString();
        }


        /// <summary>
        /// Both bounds are inclusive, and only the low 8 bits of the sum are kept, e.g. 0xF0 + 0x20
        /// = 0x110 gives 0x10.
        /// </summary>
        public static byte CalcOneByteCheckSum(byte[] cmd, int startIndex, int endIndex)
        {
            int sum = 0;
            for (int i = startIndex; i <= endIndex; i++)
            {
                sum += cmd[i];
            }
            return (byte)((sum & 0xFF));
        }

        public static int CalcTwoByteCheckSum(byte[] cmd, int startIndex, int endIndex)
        {
            int sum = 0;
            for (int i = startIndex; i <= endIndex; i++)
            {
                // Bytes at even array positions add as low bytes and bytes at odd positions as
                // high bytes, so pairs form little-endian words, e.g. {0x01, 0x02} gives 0x0201.
                // Parity follows the absolute index, not the offset from startIndex, and the total
                // keeps 16 bits.
                if (i % 2 == 0)
                {
                    sum += cmd[i];
                }
                else
                {
                    sum += (cmd[i] << 8);
                }
            }
            return sum & 0xFFFF;
        }


        public static bool IsReceiveCorrectRx54Cmd(byte[] rx54Cmd)
        {

            // Arrays shorter than eight bytes fail; longer ones pass when their first eight bytes
            // match, and any extra bytes are ignored.
            if (rx54Cmd.Length >= 8)
            {

                if (rx54Cmd[0] == 0x51 && rx54Cmd[1] == 0x54 && rx54Cmd[2] == 0 && rx54Cmd[3] == 0 && rx54Cmd[4] == 0 && rx54Cmd[5] == 0
                        && rx54Cmd[6] == 0xA5 && rx54Cmd[7] == 0X4A)
                {
                    return true;
                }

            }
            return false;
        }

        public static byte[] AppendOneByteCheckSumToCmd(byte[] sourceCmd)
        {
            byte checksum = CalcOneByteCheckSum(sourceCmd, 0, sourceCmd.Length - 1);
            byte[] newCmd = new byte[sourceCmd.Length + 1];
            Array.Copy(sourceCmd, newCmd, sourceCmd.Length);
            newCmd[newCmd.Length - 1] = checksum;
            return newCmd;
        }

        public static bool IsDoLastByteCheckSumSuccess(byte[] cmd)
        {
            // A one-byte array is compared against an empty sum of 0, because the loop's end index
            // is -1; an empty array throws IndexOutOfRangeException here.
            byte sourceCheckSum = cmd[cmd.Length - 1];
            byte calcCheckSum = CalcOneByteCheckSum(cmd, 0, cmd.Length - 2);

            if (sourceCheckSum == calcCheckSum)
            {
                return true;
            }
            else
            {
                return false;
            }

        }
    }
}

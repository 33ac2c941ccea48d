using System;
using System.Linq;
using log4net;
using log4net.Config;
using TeldaLor.BLE_PcLink.Exceptions;
using TeldaLor.BLE_PcLink.Meter;
using TeldaLor.BLE_PcLink.Meter.Record;

namespace TeldaLor.BLE_PcLink.Connection
{
    public abstract class AbstractConnection
    {
        private static readonly ILog log = LogManager.GetLogger(typeof(AbstractConnection));

        private int txCommandDelayInMs = 100;
        private int rxTimeoutInMS = 1000;
        private int retryTimes = 3;

        /// <summary>
        /// 在Tx后, 先等的時間
        /// </summary>
        public int TxCommandDelayInMs
        {
            get { return txCommandDelayInMs; }
            set { txCommandDelayInMs = value; }
        }
         
        /// <summary>
        /// Rx的Timeout, 若超過時間沒收到資料, 會報Timeout Exception
        /// 每次Rx獨立
        /// </summary>
        public virtual int RxTimeoutInMs
        {
            get { return rxTimeoutInMS; }
            set { rxTimeoutInMS = value; }
        }


        /// <summary>
        /// Rx失敗時, 重試次數 
        /// </summary>
        public int RetryTimes
        {
            get { return retryTimes; }
            set { retryTimes = value; }
        }


        public abstract bool ConnectMeter(string MAC);
        public abstract void DisconnectMeter();

        public abstract void Send(byte[] txCmd);

        public abstract byte[] Receive(int rxCmdLength);

        public abstract byte[] Receive(int rxCmdLength, int rxTimeoutInMS);

        /// <summary>
        /// Reads model, type and memory size of the meter.
        /// </summary>
        /// <returns></returns>
        public MeterInfo GetMeterInfo()
        {
            try
            {
                MeterInfo meterInfo;
                // The reply is read as exactly 8 bytes, and the checksum byte is appended to this
                // 7-byte command before sending.
                byte[] getMeterInfoCmdRecord = this.SendAndReceive(new byte[] { 0x51, 0x24, 0x00, 0x00, 0x00, 0x00, 0xa3 }, 8);

                // Model number is sent as BCD with the low byte first, so byte 3 is printed before
                // byte 2; bytes 0x12 and 0x34 give "3412".
                String projectNo = String.Format("{0:X2}", getMeterInfoCmdRecord[3]) + String.Format("{0:X2}", getMeterInfoCmdRecord[2]); // bcd
                // Type letter counts from 1: a value of 1 gives 'A' and 3 gives 'C'.
                String subModel = ((char)(64 + getMeterInfoCmdRecord[4])).ToString(); // byte, A=1, B=2, C=3 ....
                int userNumber = getMeterInfoCmdRecord[5]; // byte, for memory size
                meterInfo = new MeterInfo(projectNo, subModel, userNumber);
                return meterInfo;
            }
            catch (Exception e)
            {
                throw e;
            }
        }


        /// <summary>
        /// Assume 5AA5 style Tx Cmd, final one byte checksum will be filled by this method.
        /// Rx Cmd, at least has one byte checksum, such as 5AA6
        /// 1. Send Cmd via Tx Buffer and Rx Cmd from read-only Rx Buffer.
        /// 2. Check Rx contains one byte Checksum or not.
        /// 3. Send back Rx result.
        /// </summary>
        /// <param name="txCmdWithoutLastByteCheckSum"></param>
        /// <param name="rxCmdLength"></param>
        /// <returns></returns>
        public virtual byte[] SendAndReceive(byte[] txCmdWithoutLastByteCheckSum, int rxCmdLength, int retryTimes)
        {
            Exception re = null;
            byte[] txCmd = MeterCmdUtil.AppendOneByteCheckSumToCmd(txCmdWithoutLastByteCheckSum);

            // The command is sent at least once, also when retryTimes is zero or less.
            for (int i = 0; i == 0 || i < retryTimes; i++)
            {
                try
                { 
                    byte[] rxCmd;

                    this.Send(txCmd);
                    rxCmd = this.Receive(rxCmdLength);

                    // check rx
                    if (MeterCmdUtil.IsDoLastByteCheckSumSuccess(rxCmd) == false)
                    {
                        throw new CheckSumException();
                    }

                    // check 1: 0xA5 tail 
                    // check 2: Command is same                     
                    if (rxCmd[1] != txCmd[1] || rxCmd[rxCmd.Length-2] != 0xA5)
                    {
                         throw new MeterCommandException();
                    }

                    return rxCmd;
                }
                catch (Exception e)
                {
                    // Only the last failure is kept; earlier exceptions from this loop are
                    // dropped.
                    re = e;
                }
            }

            // Reached only when every attempt failed; the caller sees the final attempt's
            // exception.
            throw re;
        }

        public byte[] SendAndReceive(byte[] txCmdWithoutLastByteCheckSum, int rxCmdLength)
        {
            // Uses the RetryTimes property value, which defaults to 3.
            return this.SendAndReceive(txCmdWithoutLastByteCheckSum, rxCmdLength, this.retryTimes);
        }
    }
}

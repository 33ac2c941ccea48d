using TeldaLor.BLE_PcLink.Connection;
using TeldaLor.BLE_PcLink.Meter.Record;

using log4net;
namespace TeldaLor.BLE_PcLink.Meter
{
    /// <summary>
    /// This is a base class for BG and BP meter.
    /// Users cannot use AbstractMeter directly. Instead, users should use
    /// <c>GenBGMeter</c> or <c>GenBPMeter</c> directly.
    /// </summary>
    public class AbstractMeter
    {
        /// <summary>
        /// Constructor for AbstractMeter. 
        /// </summary>
        /// <param name="connection">Connection object for Bluetooth / USB or COM.</param>
        public AbstractMeter(AbstractConnection connection)
        {
            this.connection = connection;
        }

        /// <summary>
        /// Constructor for AbstractMeter.
        /// </summary>
        /// <param name="connection">Connection object</param>
        /// <param name="txCommandDelayInMs">Tx command delay in ms</param>
        /// <param name="rxTimeoutInMS">Rx timeout in ms</param>
        public AbstractMeter(AbstractConnection connection, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
        {
            this.connection = connection;
            
        }

        /// <summary>
        /// Get save record in machine's memory.
        /// </summary>
        /// <param name="recIndex">value range from 0 to MaxCount-1. MaxCount could be get from machine's information.</param>
        /// <param name="userNo">Selected User No.</param>
        /// <returns>BGRecord Class<br/>BPRecord Class</returns>
        public virtual Record.AbstractRecord GetRecord(int recIndex, MeterUserNo userNo)
        {
            return null;
        }


        protected AbstractConnection connection;

    }
}

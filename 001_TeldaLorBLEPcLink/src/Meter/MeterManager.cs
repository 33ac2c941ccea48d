using System;
using log4net;
using TeldaLor.BLE_PcLink.Connection;
using TeldaLor.BLE_PcLink.Exceptions;

namespace TeldaLor.BLE_PcLink.Meter
{
    /// <summary>
    /// Creates meter objects bound to an already opened connection.
    /// </summary>
    public static class MeterManager
    {

        private static readonly ILog log = LogManager.GetLogger(typeof(MeterManager));

        private static String meterTypeName = String.Empty;

        /// <summary>
        /// To create an instance of specified Meter.
        /// </summary>
        /// <param name="connection">the connection instance; it is connected to the meter if it is not connected yet.</param>
        /// <param name="meterType">the type of the meter to be created</param>
        /// <param name="mac">the mac address used to connect to the meter</param>
        /// <returns>an instance of AbstractMeter for the specified meter type;
        ///          otherwise, null.</returns>
        public static AbstractMeter GetConnectedMeter(AbstractConnection connection, MeterType meterType, String mac)
        {
            // The cast throws InvalidCastException for any connection that is not a BLEConnection.
            if (!((BLEConnection)connection).isConnect)
            {

                if (!connection.ConnectMeter(mac))
                {
                    throw new ConnectToMeterException();
                }
            }

            AbstractMeter meter = null;
            switch (meterType)
            {
                // Any unlisted meter type leaves the result null.
                case MeterType.SPO2:
                    meter = new GenSPO2Meter(connection
                                            , 50 //txCommandDelay
                                            , 500  //rxTimeout
                                            , 3); //retryTimes
                    try
                    {
                        // An 0x47 command is sent to SPO2 meters once on creation; any failure is
                        // ignored, so creation goes on.
                        connection.SendAndReceive(new byte[] {0x51, 0x47, 0, 0, 0, 0, 0xA3}, 8);
                    }
                    catch (Exception)
                    {
                    }
                    break;
                case MeterType.IRT:
                    meter = new GenIrtMeter(connection
                                            , 50     //txCommandDelay
                                            , 500     //rxTimeout
                                            , 3);   //retryTimes
                    break;
                case MeterType.BP:
                    meter = new GenBpmMeter(connection
                                            , 50      //txCommandDelay
                                            , 500      //rxTimeout
                                            , 3);    //retryTimes
                    break;
                case MeterType.BG:
                    // Glucose meters get a 5000 ms receive timeout, ten times the other types.
                    meter = new GenBgmMeter(connection
                                            , 50      //txCommandDelay
                                            , 5000     //rxTimeout
                                            , 3);    //retryTimes
                    break;
                case MeterType.BGandBP:
                    meter = new GenBgmAndBpmMeter(connection, 50, 500, 3);
                    break;
            }

            return meter;


        }
    }
}

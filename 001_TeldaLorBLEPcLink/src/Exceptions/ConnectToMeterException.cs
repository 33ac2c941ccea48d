/*
 * Thrown by MeterManager.GetConnectedMeter when the connection's ConnectMeter call returns false;
 * it carries only an optional message.
 */
using System;

namespace TeldaLor.BLE_PcLink.Exceptions
{
    public class ConnectToMeterException : Exception
    {
        public ConnectToMeterException()
        {

        }

        public ConnectToMeterException(string message) : base(message)
        {

        }

    }
}

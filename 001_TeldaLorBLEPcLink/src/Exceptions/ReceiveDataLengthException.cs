/*
 * Exception type with no access modifier, so it is internal to this assembly; it carries only an
 * optional message.
 */
using System;

namespace TeldaLor.BLE_PcLink.Exceptions
{
    class ReceiveDataLengthException : Exception
    {

        public ReceiveDataLengthException()
        {

        }

        public ReceiveDataLengthException(string message) : base(message)
        { 

        }
 }
}

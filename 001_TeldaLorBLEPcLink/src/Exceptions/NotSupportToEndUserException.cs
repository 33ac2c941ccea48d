/*
 * Thrown by the base AbstractMeter.Unlock, which performs no command; it carries only an optional
 * message and no other state.
 */
using System;

namespace TeldaLor.BLE_PcLink.Exceptions
{
    public class NotSupportToEndUserException : Exception
    {
        public NotSupportToEndUserException()
        {

        }

        public NotSupportToEndUserException(string message)
            : base(message)
        {

        }
    }
}

/*
 * Plain exception type carrying only an optional message, with no fields or behavior beyond
 * Exception.
 */
using System;

namespace TeldaLor.BLE_PcLink.Exceptions
{
    public class MeterCommandException : Exception
    {
        public MeterCommandException()
        {

        }

        public MeterCommandException(string message)
            : base(message)
        {

        }

    }
}

/*
 * Plain exception type with a parameterless constructor and one that takes a message; it adds no
 * state of its own.
 */
using System;

namespace TeldaLor.BLE_PcLink.Exceptions
{
    public class CheckSumException : Exception
    {
        public CheckSumException()
        {

        }

        public CheckSumException(string message) : base(message)
        { 

        }
 }
}

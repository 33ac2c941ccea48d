// Stand-in for the connections of the maker's cable library TeldaLor.PcLink: the USB HID bridges talk to the
// simulated meter on the cable, RS232Connection to a real serial port. All derive from the BLE library's
// AbstractConnection, so frames are checked the same way on every link.
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Linq;
using MeterSimulator;
using TeldaLor.BLE_PcLink.Connection;

namespace TeldaLor.PcLink.Connection
{
    /// <summary>
    /// Each rate's value is its bits per second; Auto (0) asks the caller to try the rates in turn.
    /// </summary>
    public enum BaudRateType
    {
        Auto = 0,
        baudrate9600 = 9600,
        baudrate19200 = 19200,
        baudrate38400 = 38400,
        baudrate57600 = 57600,
        baudrate115200 = 115200
    }

    /// <summary>
    /// USB HID to UART bridge. The bridge and its driver are not to be had here, so the link reaches the
    /// simulated meter on the cable: the first meter file TELDALOR_METERS names that has no MAC. The USB ids
    /// and the rate are kept only for the callers.
    /// </summary>
    public class SiliconLabHIDConnection : AbstractConnection
    {
        private readonly Queue<byte[]> replies = new Queue<byte[]>();
        private SimulatedMeter meter;

        public SiliconLabHIDConnection(ushort vid, ushort pid, BaudRateType baudRate)
        {
        }

        internal static SimulatedMeter CableMeter()
        {
            return SimulatedMeter.LoadAll().FirstOrDefault(m => string.IsNullOrEmpty(m.Mac));
        }

        public bool ConnectMeter()
        {
            return ConnectMeter(null);
        }

        public override bool ConnectMeter(string MAC)
        {
            meter = CableMeter();
            return meter != null;
        }

        public override void DisconnectMeter()
        {
            meter = null;
            replies.Clear();
        }

        public override void Send(byte[] txCmd)
        {
            if (meter == null)
            {
                throw new InvalidOperationException("HID device is not open");
            }
            foreach (byte[] frame in meter.Answer(txCmd))
            {
                replies.Enqueue(frame);
            }
        }

        public override byte[] Receive(int rxCmdLength)
        {
            return Receive(rxCmdLength, RxTimeoutInMs);
        }

        /// <summary>
        /// The simulated meter answers at once, so a reply that is not there has timed out.
        /// </summary>
        public override byte[] Receive(int rxCmdLength, int rxTimeoutInMS)
        {
            if (replies.Count == 0)
            {
                throw new TimeoutException("timeout: no reply from the meter");
            }
            return replies.Dequeue().Take(rxCmdLength).ToArray();
        }
    }

    /// <summary>
    /// The ST bridge of model 4261: the same link with other USB ids and no rate.
    /// </summary>
    public class ST_HIDConnection : SiliconLabHIDConnection
    {
        public ST_HIDConnection(ushort vid, ushort pid) : base(vid, pid, BaudRateType.Auto)
        {
        }
    }

    /// <summary>
    /// Serial link to a meter, 8N1 at the given rate. ConnectMeter opens the port and asks the meter for its
    /// information, so it also tells whether a meter answers at that rate.
    /// </summary>
    public class RS232Connection : AbstractConnection
    {
        private readonly SerialPort port;

        public RS232Connection(string portName, BaudRateType baudRate)
        {
            port = new SerialPort(portName, (int)baudRate, Parity.None, 8, StopBits.One);
        }

        public bool ConnectMeter()
        {
            return ConnectMeter(null);
        }

        public override bool ConnectMeter(string MAC)
        {
            try
            {
                if (!port.IsOpen)
                {
                    port.Open();
                }
                GetMeterInfo();
                return true;
            }
            catch (Exception)
            {
                DisconnectMeter();
                return false;
            }
        }

        public override void DisconnectMeter()
        {
            if (port.IsOpen)
            {
                port.Close();
            }
        }

        public override void Send(byte[] txCmd)
        {
            port.DiscardInBuffer();
            port.Write(txCmd, 0, txCmd.Length);
        }

        public override byte[] Receive(int rxCmdLength)
        {
            return Receive(rxCmdLength, RxTimeoutInMs);
        }

        public override byte[] Receive(int rxCmdLength, int rxTimeoutInMS)
        {
            byte[] rx = new byte[rxCmdLength];
            port.ReadTimeout = rxTimeoutInMS;
            for (int got = 0; got < rxCmdLength;)
            {
                got += port.Read(rx, got, rxCmdLength - got);
            }
            return rx;
        }
    }

    /// <summary>
    /// Makes a connection only where its device is present; otherwise null.
    /// </summary>
    public static class ConnectionManager
    {
        public static SiliconLabHIDConnection CreateSiliconLabHIDConnection(ushort vid, ushort pid, BaudRateType baudRate)
        {
            return SiliconLabHIDConnection.CableMeter() == null ? null : new SiliconLabHIDConnection(vid, pid, baudRate);
        }

        public static RS232Connection CreateRS232Connection(string portName, BaudRateType baudRate)
        {
            return SerialPort.GetPortNames().Contains(portName) ? new RS232Connection(portName, baudRate) : null;
        }
    }
}

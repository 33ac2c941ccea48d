// Stand-in for the Windows Runtime Bluetooth LE GATT client (Windows.Devices.Bluetooth.GenericAttributeProfile):
// a service opened on a simulated meter, whose characteristic writes go to the meter and whose replies come back as
// ValueChanged notifications on another thread.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using MeterSimulator;
using Windows.Foundation;
using Windows.Storage.Streams;

namespace Windows.Devices.Bluetooth.GenericAttributeProfile
{
    public enum GattCommunicationStatus { Success, Unreachable, ProtocolError, AccessDenied }

    public enum GattWriteOption { WriteWithResponse, WriteWithoutResponse }

    public enum GattClientCharacteristicConfigurationDescriptorValue { None, Notify, Indicate }

    public class GattValueChangedEventArgs
    {
        public IBuffer CharacteristicValue { get; internal set; }
    }

    public class GattDeviceService : IDisposable
    {
        private readonly SimulatedMeter meter;
        internal bool Closed;

        private GattDeviceService(SimulatedMeter meter) { this.meter = meter; }

        public static string GetDeviceSelectorFromUuid(Guid serviceUuid)
        {
            return "System.Devices.InterfaceClassGuid:=\"{" + serviceUuid + "}\" AND System.Devices.InterfaceEnabled:=System.StructuredQueryType.Boolean#True";
        }

        /// <summary>
        /// The device interface id of the meter's service: the service GUID, then the MAC between '_' and '#'. A meter
        /// on the cable has no MAC, so the library finds none in its id and does not list it.
        /// </summary>
        internal static string DeviceId(string selector, SimulatedMeter meter)
        {
            int open = selector.IndexOf('{');
            string service = selector.Substring(open, selector.IndexOf('}') - open + 1);
            return @"\\?\BTHLEDevice#" + service + "_" + (meter.Mac ?? "").ToLowerInvariant() + "#8&2f0c6d1&0&0001#{6e3bb679-4372-40c8-9eaa-4509df260cd8}";
        }

        /// <summary>
        /// Opens the service of a listed meter; an id no meter answers to gives null.
        /// </summary>
        public static Task<GattDeviceService> FromIdAsync(string deviceId)
        {
            return Task.Run(() =>
            {
                SimulatedMeter meter = SimulatedMeter.LoadAll().FirstOrDefault(m => DeviceId(deviceId, m) == deviceId);
                return meter == null ? null : new GattDeviceService(meter);
            });
        }

        public IReadOnlyList<GattCharacteristic> GetCharacteristics(Guid characteristicUuid)
        {
            return new List<GattCharacteristic> { new GattCharacteristic(this, meter) };
        }

        public void Dispose() { Closed = true; }
    }

    public class GattCharacteristic
    {
        private readonly GattDeviceService service;
        private readonly SimulatedMeter meter;
        private bool notifying;

        public event TypedEventHandler<GattCharacteristic, GattValueChangedEventArgs> ValueChanged;

        internal GattCharacteristic(GattDeviceService service, SimulatedMeter meter)
        {
            this.service = service;
            this.meter = meter;
        }

        public Task<GattCommunicationStatus> WriteClientCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue value)
        {
            notifying = value != GattClientCharacteristicConfigurationDescriptorValue.None;
            return Task.FromResult(service.Closed ? GattCommunicationStatus.Unreachable : GattCommunicationStatus.Success);
        }

        /// <summary>
        /// Hands the bytes to the meter; its frames are notified one by one, in order, on a worker thread. A meter that
        /// drops the link closes this service, so later writes throw until the service is opened again.
        /// </summary>
        public Task<GattCommunicationStatus> WriteValueAsync(IBuffer value, GattWriteOption writeOption)
        {
            if (service.Closed) throw new ObjectDisposedException("GattDeviceService");
            byte[] command = new byte[value.Length];
            using (DataReader reader = DataReader.FromBuffer(value)) reader.ReadBytes(command);
            List<byte[]> frames;
            try { frames = meter.Answer(command); }
            catch (IOException) { service.Closed = true; throw; }
            Task.Run(() =>
            {
                foreach (byte[] frame in frames)
                {
                    DataWriter writer = new DataWriter();
                    writer.WriteBytes(frame);
                    TypedEventHandler<GattCharacteristic, GattValueChangedEventArgs> handler = ValueChanged;
                    if (notifying && handler != null)
                        handler(this, new GattValueChangedEventArgs { CharacteristicValue = writer.DetachBuffer() });
                }
            });
            return Task.FromResult(GattCommunicationStatus.Success);
        }
    }
}

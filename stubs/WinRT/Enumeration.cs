// Stand-in for the Windows Runtime device search (Windows.Devices.Enumeration): lists the simulated meters.
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using MeterSimulator;
using Windows.Devices.Bluetooth.GenericAttributeProfile;

namespace Windows.Devices.Enumeration
{
    public class DeviceInformation
    {
        public string Id { get; private set; }
        public string Name { get; private set; }

        /// <summary>
        /// Every simulated meter that TELDALOR_METERS names offers the GATT service the selector asks for.
        /// </summary>
        public static Task<IReadOnlyList<DeviceInformation>> FindAllAsync(string aqsFilter)
        {
            return Task.Run(() => (IReadOnlyList<DeviceInformation>)SimulatedMeter.LoadAll()
                .Select(m => new DeviceInformation { Id = GattDeviceService.DeviceId(aqsFilter, m), Name = m.Name })
                .ToList());
        }
    }
}

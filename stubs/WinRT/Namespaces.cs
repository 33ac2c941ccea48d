// Stand-in for the Windows Runtime namespaces BLEConnection.cs imports but takes nothing from
// (Bluetooth, Bluetooth.Background, Bluetooth.Advertisement, ApplicationModel.Background, Security.Credentials).
namespace Windows.Devices.Bluetooth { internal static class NamespaceMarker { } }
namespace Windows.Devices.Bluetooth.Background { internal static class NamespaceMarker { } }
namespace Windows.Devices.Bluetooth.Advertisement { internal static class NamespaceMarker { } }
namespace Windows.ApplicationModel.Background { internal static class NamespaceMarker { } }
namespace Windows.Security.Credentials { internal static class NamespaceMarker { } }

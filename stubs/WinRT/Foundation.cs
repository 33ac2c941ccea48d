// Stand-in for the Windows Runtime's Windows.Foundation event delegate, used by the Bluetooth LE stand-in.
namespace Windows.Foundation
{
    public delegate void TypedEventHandler<TSender, TResult>(TSender sender, TResult args);
}

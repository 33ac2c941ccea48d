using log4net;
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    /// <summary>
    /// Common base type returned by GetRecord.
    /// </summary>
    public abstract partial class AbstractRecord
    {
        /// <summary>
        /// Constructor for record class.
        /// </summary>
        public AbstractRecord()
        {
        }
    }
}

namespace TeldaLor.BLE_PcLink.Meter.Record
{
    /// <summary>
    /// MeasurementType 
    /// 0x01 -- BG
    /// 0x02 -- BP 
    /// 0x07 -- SPO2
    /// 0x08 -- BW
    /// 0x3C -- Ear
    /// 0x3D -- Forhead
    /// </summary>
    public enum MeasurementType
    {
        /// <summary>
        /// Explicit codes. Changing a value changes what the enum member represents numerically.
        /// </summary>
        BG = 0x01,
        BP = 0x02,
        SPO2 = 0x07,
        BW = 0x08,
        Ear = 0x3C,
        Forhead = 0x3D
    }
}

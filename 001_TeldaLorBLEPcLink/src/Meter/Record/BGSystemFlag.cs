/*
 * Mutable holder for a glucose unit and a time-expression setting; both properties read and write
 * their backing fields without checks.
 */
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class BGSystemFlag
    {
        private BGUnitEnum _BGUnit;
        private TimeExpEnum _TimeExp;

        public BGUnitEnum BGUnit
        {
            set { _BGUnit = value;}
            get { return _BGUnit;}
        }

        public TimeExpEnum TimeExpression
        {
            set { _TimeExp = value; }
            get { return _TimeExp; }
        }  

    }
}

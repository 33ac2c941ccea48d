// Stand-in for the meters of the maker's cable library TeldaLor.PcLink: each model hands every call to the BLE
// library's meter of the same kind on the same connection and returns its MeterInfo and record objects, so the
// meter protocol is written once.
using System;
using TeldaLor.BLE_PcLink.Connection;
using TeldaLor.BLE_PcLink.Exceptions;
using TeldaLor.BLE_PcLink.Meter.Record;
using Ble = TeldaLor.BLE_PcLink.Meter;

namespace TeldaLor.PcLink.Meter
{
    /// <summary>
    /// A cable meter. The models' constructors take (connection, n, txCommandDelayInMs, rxTimeoutInMS,
    /// retryTimes); the BLE meters have no counterpart to n, so it is not used.
    /// </summary>
    public abstract class AbstractMeter
    {
        protected readonly AbstractConnection connection;
        protected readonly Ble.AbstractMeter meter;

        protected AbstractMeter(AbstractConnection connection, Ble.AbstractMeter meter)
        {
            this.connection = connection;
            this.meter = meter;
        }

        /// <summary>
        /// Opens the link and asks the meter for its information; false when the link does not open.
        /// </summary>
        public bool Connect()
        {
            if (!connection.ConnectMeter(null))
            {
                return false;
            }
            meter.GetMeterInfo();
            return true;
        }

        public void Disconnect() => meter.Disconnect();

        public MeterInfo GetMeterInfo() => meter.GetMeterInfo();

        public int GetRecordAmount(MeterUserNo userNo) => meter.GetRecordAmount(userNo);

        public AbstractRecord GetRecord(int recIndex, MeterUserNo userNo) => meter.GetRecord(recIndex, userNo);

        /// <summary>
        /// Reads one stored record of a user from the meter memory.
        /// </summary>
        public AbstractRecord GetMemoryData(int recIndex, int userNo) => meter.GetRecord(recIndex, (MeterUserNo)userNo);

        public void ClearAllRecords(MeterUserNo userNo) => meter.ClearAllRecords(userNo);

        public void SetDateTime(DateTime dateTime) => meter.SetDateTime(dateTime);

        public DateTime GetDateTime() => meter.GetDateTime();
    }

    public class GenBgmMeter : AbstractMeter
    {
        public GenBgmMeter(AbstractConnection connection) : base(connection, new Ble.GenBgmMeter(connection))
        {
        }

        public GenBgmMeter(AbstractConnection connection, int n, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, new Ble.GenBgmMeter(connection, txCommandDelayInMs, rxTimeoutInMS, retryTimes))
        {
        }

        public bool readMeasureRange(BloodParameter2 bloodType, ref int lowValue, ref int highValue)
        {
            return ((Ble.GenBgmMeter)meter).readMeasureRange(bloodType, ref lowValue, ref highValue);
        }
    }

    public class GenBpmMeter : AbstractMeter
    {
        public GenBpmMeter(AbstractConnection connection) : base(connection, new Ble.GenBpmMeter(connection))
        {
        }
    }

    /// <summary>Glucose meter.</summary>
    public class Td4243 : GenBgmMeter
    {
        public Td4243(AbstractConnection connection, int n, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, n, txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
        }
    }

    /// <summary>Glucose meter.</summary>
    public class Td4222 : GenBgmMeter
    {
        public Td4222(AbstractConnection connection, int n, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, n, txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
        }
    }

    /// <summary>Glucose meter.</summary>
    public class Td4227 : GenBgmMeter
    {
        public Td4227(AbstractConnection connection, int n, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, n, txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
        }
    }

    /// <summary>Blood pressure meter.</summary>
    public class Td3018_527 : AbstractMeter
    {
        public Td3018_527(AbstractConnection connection, int n, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, new Ble.GenBpmMeter(connection, txCommandDelayInMs, rxTimeoutInMS, retryTimes))
        {
        }
    }

    public static class MeterManager
    {
        /// <summary>
        /// Opens the connection if needed and makes the meter that answers on it. Every caller names a glucose
        /// model, so the meter is a GenBgmMeter; a link that does not open or a meter that does not answer throws.
        /// </summary>
        public static AbstractMeter GetConnectedMeter(AbstractConnection connection)
        {
            if (!connection.ConnectMeter(null))
            {
                throw new ConnectToMeterException();
            }
            connection.GetMeterInfo();
            return new GenBgmMeter(connection);
        }
    }
}

namespace TeldaLor.PcLink.Meter.Record
{
    /// <summary>Glucose and glycated haemoglobin meter (the callers name it in the Record namespace).</summary>
    public class Td3213 : TeldaLor.PcLink.Meter.GenBgmMeter
    {
        public Td3213(AbstractConnection connection, int n, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, n, txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
        }
    }
}

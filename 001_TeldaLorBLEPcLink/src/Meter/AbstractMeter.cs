using System;
using System.Collections.Generic;
using log4net;
using System.Text;
using TeldaLor.BLE_PcLink.Connection;
using TeldaLor.BLE_PcLink.Exceptions;
using TeldaLor.BLE_PcLink.Meter.Record;

namespace TeldaLor.BLE_PcLink.Meter
{
    /// <summary>
    /// Base for all meter kinds; every command is a 7-byte frame starting 0x51 and ending 0xA3, and
    /// each reply is read as 8 bytes.
    /// </summary>
    public abstract class AbstractMeter
    {

        protected MeterInfo meterInfo;
        protected AbstractConnection connection;
        private static readonly ILog log = LogManager.GetLogger(typeof(AbstractMeter));
        /// <summary>
        /// Create a instance from MeterManager.cs
        /// </summary>
        /// <param name="connection"></param>
        public AbstractMeter(AbstractConnection connection)
        {
            this.connection = connection;
        }

        /// <summary>
        /// Overrides the connection's timing settings, so every meter sharing this connection uses
        /// these values.
        /// </summary>
        public AbstractMeter(AbstractConnection connection, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes) : this(connection)
        {
            this.connection.TxCommandDelayInMs = txCommandDelayInMs;
            this.connection.RxTimeoutInMs = rxTimeoutInMS;
            this.connection.RetryTimes = retryTimes;
        }

        /// <summary>
        /// to connect to the metter
        /// </summary>
        /// <param name="mac">the mac address of the BLE oregon</param>
        public bool Connect(String mac)
        {
            return connection.ConnectMeter(mac);
        }

        /// <summary>
        /// to disconnect from the meter.
        /// </summary>
        public void Disconnect()
        {
            connection.DisconnectMeter();
        }

        /// <summary>
        /// to obtain the meter information which mantaining by the meter
        /// </summary>
        /// <returns>if it is successful to obtain the meter information,a instance of
        ///          MeterInfo  will be returned;otherwise, null.</returns>
        public virtual MeterInfo GetMeterInfo()
        {
            try
            {
                // The result is cached after the first read; IsSingleUserMeter calls this on every
                // use, so the cache avoids repeated round trips.
                if (meterInfo == null)
                {
                    byte[] rx8Cmd = connection.SendAndReceive(new byte[] { 0x51, 0x24, 0, 0, 0, 0, 0xa3 }, 8);

                    // Reply bytes 3 and 2 form the project number in hex, high byte first, e.g. 0x12 and
                    // 0x34 give "1234".
                    String projectNo = String.Format("{0:X2}", rx8Cmd[3]) + String.Format("{0:X2}", rx8Cmd[2]);
                    // The type letter is 64 plus the reply byte, so 1 gives "A" and 2 gives "B".
                    String subModel = "" + (char)(64 + rx8Cmd[4]);
                    int userNumber = rx8Cmd[5];

                    meterInfo = new MeterInfo(projectNo, subModel, userNumber);

                    log.Debug(meterInfo);

                }

                return meterInfo;

            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public virtual FirmwareInfo GetFirmwareInfo()
        {
            try
            {
                byte[] rx8cmd = connection.SendAndReceive(new byte[] { 0x51, 0x29, 0, 0, 0, 0, 0xa3 }, 8);

                // Date is packed in two bytes: day in bits 0-4 of byte 2, month split across bits
                // 5-7 of byte 2 and bit 0 of byte 3, year offset from 2000 in bits 1-7 of byte 3.
                // Example: bytes 0x2F, 0x30 give day 15, month 1, year 2024.
                int day = rx8cmd[2] & 0x1f;
                int month = (rx8cmd[2] >> 5) + ((rx8cmd[3] & 0x01) << 3);
                int year = (rx8cmd[3] >> 1) + 2000;
                int maskRev = rx8cmd[4];
                int firmRev = rx8cmd[5];
                // Date parts are returned as zero-padded strings, e.g. "2024", "01", "15".
                FirmwareInfo info = new FirmwareInfo(String.Format("{0:D4}", year), String.Format("{0:D2}", month), String.Format("{0:D2}", day), maskRev, firmRev);
                return info;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public virtual DateTime GetDateTime()
        {
            try
            {
                byte[] rx8cmd = connection.SendAndReceive(new byte[] { 0x51, 0x23, 0, 0, 0, 0, 0xa3 }, 8);

                // Same packed date layout as the firmware reply; minute uses the low 6 bits of
                // byte 4 and hour the low 5 bits of byte 5.
                int day = rx8cmd[2] & 0x1f;
                int month = (rx8cmd[2] >> 5) + ((rx8cmd[3] & 0x01) << 3);
                int year = (rx8cmd[3] >> 1) + 2000;
                int minute = rx8cmd[4] & 0x3f;
                int hour = rx8cmd[5] & 0x1f;

                // An out-of-range field, such as month 0 or day 0, makes DateTime throw
                // ArgumentOutOfRangeException.
                DateTime sysMeterTime = new DateTime(year, month, day, hour, minute, 0);
                log.Debug("Get System Clock Time : " + sysMeterTime.ToString("yyyy/MM/dd HH:mm:ss"));
                return sysMeterTime;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public virtual void SetDateTime(DateTime dateTime)
        {

            try
            {
                log.Debug("Set System Clock Time : " + dateTime.ToString("yyyy/MM/dd HH:mm:ss"));

                int year = dateTime.Year;
                int month = dateTime.Month;
                int day = dateTime.Day;
                int hour = dateTime.Hour;
                int minute = dateTime.Minute;


                // Packs the date in the same layout GetDateTime reads: only years 2000 to 2127 fit
                // in the 7-bit year field, and seconds are dropped.
                byte[] tx7Cmd = { 0x51, 0x33, (byte)(((month & 0x07) << 5) + day),// day, month
                                                (byte)(((year - 2000) << 1) + (month >> 3)),// year
                                                (byte)minute,// minutes
                                                (byte)hour, // Hour
                                                0xa3};

                // The reply is read only to complete the exchange; its content is not checked.
                connection.SendAndReceive(tx7Cmd, 8);

            }
            catch (Exception e)
            {
                throw e;
            }


        }

        public virtual int GetRecordAmount(MeterUserNo userNo)
        {

            // Single-user meters are always queried as CurrentUser, whatever the caller passes.
            if (IsSingleUserMeter())
            {
                userNo = MeterUserNo.CurrentUser;
            }

            try
            {
                byte[] tx7cmd = { 0x51, 0x2B, 0, 0, 0,//user number
                                                    0, 0xa3 };

                tx7cmd[2] = (byte)userNo;

                byte[] rx8cmd = connection.SendAndReceive(tx7cmd, 8);

                // The count is a little-endian 16-bit value, e.g. bytes 0x2C, 0x01 give 300.
                int amount = (rx8cmd[3] << 8) + rx8cmd[2];

                log.Debug("User(0:CurrentUser , 1:User1 , 2:User2 , 3:User3 , 4:User4) : " + (int)userNo);
                log.Debug("Storage Number : " + amount);

                return amount;

            }
            catch (Exception e)
            {
                throw e;
            }

        }

        /// <summary>
        /// Issues one count query plus one GetRecord call per record; a count of zero returns an
        /// empty list.
        /// </summary>
        public virtual List<AbstractRecord> GetAllRecord(MeterUserNo userNo)
        {

            List<AbstractRecord> records = new List<AbstractRecord>();
            int amount = GetRecordAmount(userNo);

            for (int i = 0; i < amount; i++)
            {
                records.Add(GetRecord(i, userNo));
            }
            return records;


        }

        /// <summary>
        /// To get the amount of current user records
        /// </summary>
        /// <returns>the amount of the current user records</returns>
        public virtual int GetCurrentUserRecordAmount()
        {
            return GetRecordAmount(MeterUserNo.CurrentUser);
        }

        /// <summary>
        /// To get the current user's specified record
        /// </summary>
        /// <param name="recIndex">the record index of the current user</param>
        /// <returns>if it is successful to get the specified current user record,a instance of
        ///          BloodPressure  or BloodGlucose2in1 will be returned;otherwise,null.</returns>
        public virtual AbstractRecord GetCurrentUserRecord(int recIndex)
        {
            return GetRecord(recIndex, MeterUserNo.CurrentUser);
        }

        /// <summary>
        /// To obtain all records of current user.
        /// </summary>
        /// <returns>the list of all records of the current user.</returns>
        public virtual List<AbstractRecord> GetCurrentUserAllRecord()
        {
            return GetAllRecord(MeterUserNo.CurrentUser);
        }

        /// <summary>
        /// let meter power off
        /// </summary>
        /// <returns>if it is successful to let meter power off,true
        ///          will be returned;otherwise, false.</returns>
        public virtual bool PowerOff()
        {
            try
            {
                // The extra argument to SendAndReceive is passed only here; any failure is logged
                // and turned into a false result instead of thrown.
                connection.SendAndReceive(new byte[] { 0x51, 0x50, 0, 0, 0, 0, 0xa3 }, 8, 1);
                return true;
            }
            catch (Exception ex)
            {
                log.Debug(ex.Message);
            }

            return false;
        }

        /// <summary>
        /// To delete all records saved in the meter.
        /// </summary>
        /// <param name="userNo">use this for User meter,and user no start from 1.</param>
        public virtual void ClearAllRecords(MeterUserNo userNo)
        {
            try
            {

                // On single-user meters the user byte is left zero; both branches send the same
                // frame.
                if (IsSingleUserMeter())
                {
                    if (meterInfo == null)
                    {
                        connection.SendAndReceive(new byte[] { 0x51, 0x52, 0, 0, 0, 0, 0xa3 }, 8);
                    }
                    else
                    {
                        connection.SendAndReceive(new byte[] { 0x51, 0x52, 0, 0, 0, 0, 0xa3 }, 8);
                    }


                }
                else
                {
                    byte[] tx7cmd = { 0x51, 0x52, 0, 0, 0,//user number
                                                        0, 0xa3 };
                    // Multi-user meters clear only the given user's records.
                    tx7cmd[2] = (byte)userNo;
                    connection.SendAndReceive(tx7cmd, 8);
                }

            }
            catch (Exception e)
            {
                throw e;
            }

        }

        /// <summary>
        /// to get the serial number of the meter
        /// </summary>
        /// <returns>if it is successful to obtain the meter information,a string (ex : "10002DF10F182E02") 
        ///          will be returned;otherwise, StoreSN result(ex:"null","000000000000000X",
        ///           ,"AAAAAAAAAAAAAAAX",.....).</returns>
        public virtual string GetSerialNumber()
        {
            try
            {
                // Read SN 
                byte[] rx8cmd = connection.SendAndReceive(new byte[] { 0x51, 0x27, 0, 0, 0, 0, 0xa3 }, 8);
                // Read SN overflow
                byte[] rx8cmdOverflow = connection.SendAndReceive(new byte[] { 0x51, 0x28, 0, 0, 0, 0, 0xa3 }, 8);

                StringBuilder strSN = new StringBuilder();
                strSN.Append(String.Format("{0:x2}", rx8cmdOverflow[5]));
                strSN.Append(String.Format("{0:x2}", rx8cmdOverflow[4]));
                strSN.Append(String.Format("{0:x2}", rx8cmdOverflow[3]));
                strSN.Append(String.Format("{0:x2}", rx8cmdOverflow[2]));
                strSN.Append(String.Format("{0:x2}", rx8cmd[5]));
                strSN.Append(String.Format("{0:x2}", rx8cmd[4]));
                strSN.Append(String.Format("{0:x2}", rx8cmd[3]));
                strSN.Append(String.Format("{0:x2}", rx8cmd[2]));
                log.Debug("Serial Number : " + strSN.ToString());
                return strSN.ToString();
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// Never supported by this class; it always throws.
        /// </summary>
        public virtual void Unlock(byte lowByteData, byte hiByteData)
        {
            throw new NotSupportToEndUserException();
        }



        /// <summary>
        /// A stored user count of 0 or 1 counts as a single-user meter; this may trigger a
        /// meter-info query the first time.
        /// </summary>
        protected bool IsSingleUserMeter()
        {

            if (GetMeterInfo().UserNumber == 0 || GetMeterInfo().UserNumber == 1)
            {
                return true;
            }
            else
            {
                return false;
            }
        }



        /// <summary>
        /// To get specified record
        /// </summary>
        /// <param name="recIndex">the record index</param>
        /// <param name="userNo">specify the user number,ex:one user meter's user no : 0 or 1</param>
        /// <returns>if it is successful to get the specified record,a instance of
        ///          BloodPressure or BloodGlucose2in1 will be returned;otherwise, null.</returns>
        public abstract AbstractRecord GetRecord(int recIndex, MeterUserNo userNo);



    }

}

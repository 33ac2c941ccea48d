/*
 * Talks to a blood meter over an AbstractConnection by sending seven-byte request frames, each
 * built here starting with 0x51 and ending with 0xA3, and reading 8-byte replies. GetMeterInfo
 * identifies the device by a project-number string. GetRecordAmount, ClearAllRecords and
 * readMeasureRange switch on that string to choose device-specific handling. A download calls
 * GetRecordAmount first, which empties the per-parameter range cache, then GetRecord for each
 * index; GetRecord fills the cache through readMeasureRange and grades each value as Normal, Low,
 * High or Invalid. Writes of the unit/time-format flag and of warning ranges are confirmed by
 * reading them back.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TeldaLor.BLE_PcLink.Meter.Record;
using TeldaLor.BLE_PcLink.Connection;

namespace TeldaLor.BLE_PcLink.Meter
{
    public class GenBgmMeter : AbstractMeter
    {
        /// <summary>
        /// Cache entry for one measured parameter: whether the meter's own measuring range was
        /// read, and if it was, its bounds. Entries for failed reads are kept too, so a failed read
        /// is not repeated for later records of the same parameter.
        /// </summary>
        public struct SpecRangeStruct
        {
            public BloodParameter2 SpecType;
            public bool bReadSpecRangeOK;
            public int LowValue;
            public int HighValue;
        }
        /// <summary>
        /// Range cache shared by GetRecordAmount, which replaces it with an empty list, and
        /// GetRecord, which adds one entry per parameter type. It starts null, so GetRecord creates
        /// it when no count was taken first.
        /// </summary>
        List<SpecRangeStruct> SpecRangeList = null;
        /// <summary>
        /// Fallback ranges compared directly against BloodGlucose.Value. GetRecord uses them only
        /// when the meter's own range for that parameter could not be read, and callers may change
        /// them before a download.
        /// </summary>
        private int _SpecGlucoseLow = 20;
        public int SpecGlucoseLow
        {
            get { return _SpecGlucoseLow; }
            set { _SpecGlucoseLow = value; }
        }
        private int _SpecGlucoseHigh = 600;
        public int SpecGlucoseHigh
        {
            get { return _SpecGlucoseHigh; }
            set { _SpecGlucoseHigh = value; }
        }
        private int _SpecKetoneLow = 3;
        public int SpecKetoneLow
        {
            get { return _SpecKetoneLow; }
            set { _SpecKetoneLow = value; }
        }
        private int _SpecKetoneHigh = 240;
        public int SpecKetoneHigh
        {
            get { return _SpecKetoneHigh; }
            set { _SpecKetoneHigh = value; }
        }
        private int _SpecCHOLLow = 100;
        public int SpecCHOLLow
        {
            get { return _SpecCHOLLow; }
            set { _SpecCHOLLow = value; }
        }
        private int _SpecCHOLHigh = 400;
        public int SpecCHOLHigh
        {
            get { return _SpecCHOLHigh; }
            set { _SpecCHOLHigh = value; }
        }
        private int _SpecUALow = 30;
        public int SpecUALow
        {
            get { return _SpecUALow; }
            set { _SpecUALow = value; }
        }
        private int _SpecUAHigh = 200;
        public int SpecUAHigh
        {
            get { return _SpecUAHigh; }
            set { _SpecUAHigh = value; }
        }
        private int _SpecLACLow = 3;
        public int SpecLACLow
        {
            get { return _SpecLACLow; }
            set { _SpecLACLow = value; }
        }
        private int _SpecLACHigh = 198;
        public int SpecLACHigh
        {
            get { return _SpecLACHigh; }
            set { _SpecLACHigh = value; }
        }
        private int _SpecHbLow = 68;
        public int SpecHbLow
        {
            get { return _SpecHbLow; }
            set { _SpecHbLow = value; }
        }
        private int _SpecHbHigh = 240;
        public int SpecHbHigh
        {
            get { return _SpecHbHigh; }
            set { _SpecHbHigh = value; }
        }
        private int _SpecHCTLow = 0;
        public int SpecHCTLow
        {
            get { return _SpecHCTLow; }
            set { _SpecHCTLow = value; }
        }
        private int _SpecHCTHigh = 99;
        public int SpecHCTHigh
        {
            get { return _SpecHCTHigh; }
            set { _SpecHCTHigh = value; }
        }
        public GenBgmMeter(AbstractConnection connection)
            : base(connection)
        {
        }

        public GenBgmMeter(AbstractConnection connection, int txCommandDelayInMs, int rxTimeoutInMS, int retryTimes)
            : base(connection, txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
        }

        /// <returns>number of records in the memory of meter</returns>
        public override int GetRecordAmount(MeterUserNo userNo)
        {
            // The same user override as in GetRecord applies here, so the count refers to the user
            // whose records GetRecord will then read.
            if (IsSingleUserMeter())
            {
                userNo = MeterUserNo.CurrentUser;
            }

            // Starting a new count empties the range cache, so GetRecord asks the meter for each
            // parameter's range again during this download.
            SpecRangeList = new List<SpecRangeStruct>();
            SpecRangeList.Clear();

            AbstractConnection conn = connection;
            // Reply bytes 2-3 and 4-5 are two little-endian indexes; for example recs[2]=0x2C and
            // recs[3]=0x01 give 300. The first index becomes the count after the project-specific
            // adjustment below.
            byte[] recs = conn.SendAndReceive(new byte[] { 0x51, 0x2B, (byte)userNo, 0x00, 0x00, 0x00, 0xA3 }, 8);
            int firstRefIndex = (recs[3] << 8) + recs[2];
            int lastRefIndex = (recs[5] << 8) + recs[4];

            // Project "0000" marks info that has not identified the device yet, so the info is
            // read again before the adjustment is chosen.
            if (meterInfo.ProjectNo == "0000")
            {
                meterInfo = GetMeterInfo();
            }
            switch (meterInfo.ProjectNo)
            {
                // For these projects 0xFFFF means an empty memory, giving a count of 0. Otherwise
                // the index is one less than the count, so 299 becomes 300, and the count is
                // capped at 448, so 500 becomes 448.
                case "4255"://GH621
                case "4240"://GH622-BOND cod:GH622
                    if (firstRefIndex == 0xFFFF)
                    {
                        firstRefIndex = 0;
                    }
                    else
                    {
                        firstRefIndex++;
                    }
                    if (firstRefIndex > 448)
                    {
                        firstRefIndex = 448;
                    }
                    break;
                case "4230"://GH623-BOND cd: GH623D
                    // This project reads the identification reply again. It applies the same
                    // 0xFFFF-or-plus-one adjustment, without the cap, only when those project
                    // bytes read 0000 or the cached sub-model is D in either case.
                    byte[] ver = connection.SendAndReceive(new byte[] { 0x51, 0x24, 0x00, 0x00, 0x00, 0x00, 0xA3 }, 8);

                    string projectNo = string.Format("{0:X2}", ver[3]) + string.Format("{0:X2}", ver[2]);
                    if (projectNo == "0000" || (meterInfo.SubModel.ToUpper() == "D"))
                    {
                        if (firstRefIndex == 0xFFFF)
                        {
                            firstRefIndex = 0;
                        }
                        else
                        {
                            firstRefIndex++;
                        }
                    }
                    break;

                default:
                    // Other projects take the first index as the count, stepping it back by one
                    // when it exceeds the last index by more than one. First 10 and last 3 give 9,
                    // while first 10 and last 9 stay 10.
                    if (firstRefIndex > 0 && firstRefIndex - lastRefIndex > 1)
                    {
                        firstRefIndex -= 1;
                    }
                    break;

            }
            return firstRefIndex;//for old firmware, there is no record if firstRefIndex=="0xFFFF"
        }

        public override AbstractRecord GetRecord(int recIndex, MeterUserNo userNo)
        {
            int recIdxLow = 0;
            int recIdxHigh = 0;
            // The index is split into the two little-endian bytes of the request: 300 gives low
            // 0x2C and high 0x01, and up to 255 the high byte stays 0.
            if (recIndex > 0xFF)
            {
                recIdxLow = recIndex & 0xFF;
                recIdxHigh = recIndex >> 8;
            }
            else
            {
                recIdxLow = recIndex;
            }

            BloodGlucose bgRecord = null;
            int minVal = 0;
            int maxVal = 0;
            bool specRangeOK = false;
            bool specRangeItemExist = false;

            // A single-user meter is always read from the current user, whatever user was passed in.
            if (IsSingleUserMeter())
            {
                userNo = MeterUserNo.CurrentUser;
            }

            //record1low & record1high & flagByte1
            AbstractConnection conn = connection;

            // The two requests differ only in their second byte. Each returns four payload bytes
            // at positions 2-5, and joined in order they form the eight bytes BloodGlucose
            // decodes.
            byte[] rec1 = conn.SendAndReceive(new byte[] { 0x51, 0x25, (byte)recIdxLow, (byte)recIdxHigh, 0x00, (byte)userNo, 0xA3 }, 8);

            //record2low & record2high
            conn = connection;
            byte[] rec2 = conn.SendAndReceive(new byte[] { 0x51, 0x26, (byte)recIdxLow, (byte)recIdxHigh, 0x00, (byte)userNo, 0xA3 }, 8);

            bgRecord = new BloodGlucose(new byte[] { rec1[2], rec1[3], rec1[4], rec1[5], rec2[2], rec2[3], rec2[4], rec2[5] });
            if (bgRecord != null)
            {
                if (SpecRangeList == null)
                {
                    SpecRangeList = new List<SpecRangeStruct>();
                }
                // Looks up the cached entry for this record's parameter. A cached success supplies
                // the bounds, while a cached failure leaves them at 0 so that the fallback below
                // is used.
                for (int i = 0; i < SpecRangeList.Count; i++)
                {
                    if (SpecRangeList[i].SpecType == bgRecord.BloodPara2)
                    {
                        specRangeItemExist = true;
                        specRangeOK = SpecRangeList[i].bReadSpecRangeOK;
                        if (specRangeOK)
                        {
                            minVal = SpecRangeList[i].LowValue;
                            maxVal = SpecRangeList[i].HighValue;
                        }
                        break;
                    }
                }

                // This is the first record of this parameter in the download, so the meter is
                // asked once and the outcome is cached whether or not the read succeeded.
                if (!specRangeItemExist)
                {
                    SpecRangeStruct spec = new SpecRangeStruct();
                    spec.SpecType = bgRecord.BloodPara2;
                    // readMeasureRange writes minVal and maxVal only on success, so a failed read
                    // caches 0..0 together with the failure flag.
                    spec.bReadSpecRangeOK = readMeasureRange(bgRecord.BloodPara2, ref minVal, ref maxVal);
                    spec.LowValue = minVal;
                    spec.HighValue = maxVal;
                    SpecRangeList.Add(spec);
                    specRangeOK = spec.bReadSpecRangeOK;
                }
                // When the meter gave no range, the settable defaults are used; a glucose record
                // then uses 20..600 unless the defaults were changed. A parameter not listed in
                // this switch keeps 0..0.
                if ((!specRangeOK))
                {

                    switch (bgRecord.BloodPara2)
                    {
                        case BloodParameter2.Glucose:
                            minVal = SpecGlucoseLow;
                            maxVal = SpecGlucoseHigh;
                            break;
                        case BloodParameter2.Ketone:
                            minVal = SpecKetoneLow;
                            maxVal = SpecKetoneHigh;
                            break;
                        case BloodParameter2.HCT:
                            minVal = SpecHCTLow;
                            maxVal = SpecHCTHigh;
                            break;
                        case BloodParameter2.CHOL:
                            minVal = SpecCHOLLow;
                            maxVal = SpecCHOLHigh;
                            break;
                        case BloodParameter2.HB:
                            minVal = SpecHbLow;
                            maxVal = SpecHbHigh;
                            break;
                        case BloodParameter2.Lactate:
                            minVal = SpecLACLow;
                            maxVal = SpecLACHigh;
                            break;
                        case BloodParameter2.UA:
                            minVal = SpecUALow;
                            maxVal = SpecUAHigh;
                            break;

                    }
                }
                // 65535 is graded Invalid before any range test. Otherwise the bounds are
                // inclusive, so with 20..600 a value of 600 is Normal, 19 is Low and 601 is High.
                if (bgRecord.Value == 65535) bgRecord.MeasuredStatus = BloodMeasuredStatus.Invalid;//for 4254 back compatible
                else if (bgRecord.Value >= minVal && bgRecord.Value <= maxVal) bgRecord.MeasuredStatus = BloodMeasuredStatus.Normal;
                else if (bgRecord.Value < minVal) bgRecord.MeasuredStatus = BloodMeasuredStatus.Low;
                else if (bgRecord.Value > maxVal) bgRecord.MeasuredStatus = BloodMeasuredStatus.High;
                else bgRecord.MeasuredStatus = BloodMeasuredStatus.Invalid;

            }
            return bgRecord;
        }

        public override MeterInfo GetMeterInfo()
        {
            string projectNo;
            string subModel;
            int userNumber;

            try
            {
                byte[] ver = connection.SendAndReceive(new byte[] { 0x51, 0x24, 0x00, 0x00, 0x00, 0x00, 0xA3 }, 8);
                // The project number is the hex of reply bytes 3 then 2; for example 0x42 and 0x30
                // give "4230", the form the switch cases in this class compare against.
                projectNo = string.Format("{0:X2}", ver[3]) + string.Format("{0:X2}", ver[2]);

                // A 0000 reply switches to a second request whose bytes 5 and 4 form a decimal
                // number padded to four digits; 0x01 and 0x00 give "0256". Such devices are
                // recorded as single-user with no sub-model.
                if (projectNo == "0000")
                {
                    //if gh623D, single user, return "HEX format 2bytes 0014/0032/0042/0044/0145/0252 
                    // D0A7”(’42’—w500)
                    byte[] gh623DP = connection.SendAndReceive(new byte[] { 0x51, 0x22, 0xC2, 0x00, 0x00, 0x00, 0xA3 }, 8);

                    projectNo = string.Format("{0:d4}", ((gh623DP[5]) * 256 + (gh623DP[4])));

                    subModel = string.Empty;
                    userNumber = 1;
                }
                else
                {//GH623D,GH621,GH623D(Bond cd)
                    // The sub-model is the letter at position ver[4] of the alphabet, so 64 + 4
                    // gives 'D', and ver[5] is the user count.
                    subModel = Convert.ToChar(64 + ver[4]).ToString();
                    userNumber = ver[5];
                }

                meterInfo = new MeterInfo(projectNo, subModel, userNumber);
                return meterInfo;
            }
            catch (Exception ex)
            {
                //CmdRollbackTimes & RX timeout 
                if (ex.Message.ToLower().Contains("timeout"))
                {
                    //if gh623D, single user, return "HEX format 2bytes 0014/0032/0042/0044/0145/0252 
                    // D0A7”(’42’—w500)
                    byte[] gh623DP = connection.SendAndReceive(new byte[] { 0x51, 0x22, 0xC2, 0x00, 0x00, 0x00, 0xA3 }, 8);

                    // The catch is entered only for a reply timeout (a message containing
                    // "timeout" in any case), on either request above, and builds the result
                    // exactly as for a 0000 reply. A device that never answers the first request
                    // is therefore still identified as single-user.
                    projectNo = string.Format("{0:d4}", ((gh623DP[5]) * 256 + (gh623DP[4])));

                    subModel = string.Empty;
                    userNumber = 1;
                    meterInfo = new MeterInfo(projectNo, subModel, userNumber);
                    return meterInfo;
                }
                else
                {
                    // Any error whose message does not mention a timeout goes back to the caller.
                    throw ex;
                }
            }
        }

        public override void ClearAllRecords(MeterUserNo userNo)
        {
            // Meter info is fetched only when none is cached yet.
            if (meterInfo == null)
            {
                meterInfo = GetMeterInfo();
            }
            // The four listed projects are cleared by an Unlock whose two bytes are the low and
            // high hex pairs of the project number ("4230" gives 0x30, 0x42), followed by two
            // requests carrying 0xFC and 0xFE. userNo is used only by the base implementation in
            // the default branch.
            switch (meterInfo.ProjectNo)
            {
                case "4255"://GH621 not use anymore
                    Unlock(0x55, 0x42);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFC, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFE, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    break;
                case "4232": //GH623D(TTS)
                    Unlock(0x32, 0x42);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFC, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFE, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    break;
                case "4230":    //GH623D(Bond cd)
                    Unlock(0x30, 0x42);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFC, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFE, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    break;
                case "4240"://GH622-BOND cod:GH622
                    Unlock(0x40, 0x42);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFC, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    connection.SendAndReceive(new byte[] { 0x51, 0x32, 0xFE, 0x00, 0xFF, 0xFF, 0xA3 }, 8);
                    break;
                default:
                    //GH623D(BT) & GH625 new firmware
                    base.ClearAllRecords(userNo);
                    break;
            }
        }

        private bool setBGSystemFlag(BGSystemFlag sysFlag)
        {
            bool result = false;
            byte[] sysFlagOld = readBGSystemFlag();
            byte[] dataBuffer = new byte[7];
            BGSystemFlag sysFlagTemp = new BGSystemFlag();
            // If the current flag cannot be read, nothing is written and false is returned.
            if (sysFlagOld != null && sysFlagOld.Length == 8)
            {
                dataBuffer[0] = 0x51;
                dataBuffer[1] = 0x31;
                // Read-modify-write of byte 2: bit 0 takes the unit and bit 3 the time format,
                // while the other bits and bytes 3-5 are copied from the current reply. Old 0x09
                // with unit 0 and format 0 becomes 0x08 after this line and 0x00 after the next.
                dataBuffer[2] = Convert.ToByte((sysFlagOld[2] & ~0x01) + (byte)sysFlag.BGUnit);

                dataBuffer[2] = Convert.ToByte((dataBuffer[2] & ~0x08) + (((byte)sysFlag.TimeExpression) << 3));
                dataBuffer[3] = sysFlagOld[3];

                dataBuffer[4] = sysFlagOld[4];
                dataBuffer[5] = sysFlagOld[5];
                dataBuffer[6] = 0xA3;

                byte[] recs = connection.SendAndReceive(dataBuffer, 8);

                // Success is decided by reading the flag back, not by the reply to the write; both
                // bits must equal the requested values.
                byte[] sysFlagNew = readBGSystemFlag();
                if (sysFlagNew != null)
                {
                    sysFlagTemp.BGUnit = (BGUnitEnum)(sysFlagNew[2] & 0x01);
                    sysFlagTemp.TimeExpression = (TimeExpEnum)((sysFlagNew[2] & 0x08) >> 3);
                    if (sysFlagTemp.BGUnit == sysFlag.BGUnit && sysFlagTemp.TimeExpression == sysFlag.TimeExpression)
                        result = true;
                }
            }
            return result;
        }

        /// <summary>
        /// Returns the raw 8-byte reply, or null for a reply of any other length or for any
        /// exception, so callers need only a null check.
        /// </summary>
        internal byte[] readBGSystemFlag()
        {
            try
            {
                byte[] recs = connection.SendAndReceive(new byte[] { 0x51, 0x21, 0x00, 0x00, 0x00, 0x00, 0xA3 }, 8);
                if (recs != null && recs.Length == 8)
                    return recs;
                else
                {
                    return null;
                }
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Decodes bit 0 of byte 2 as the unit and bit 3 as the time format into the caller's
        /// struct. When the read fails it leaves the struct untouched and returns false.
        /// </summary>
        public bool readBGSystemFlag(ref BGSystemFlag sysFlag)
        {
            bool result = false;
            byte[] sysFlagNew = readBGSystemFlag();
            if (sysFlagNew != null)
            {
                sysFlag.BGUnit = (BGUnitEnum)(sysFlagNew[2] & 0x01);
                sysFlag.TimeExpression = (TimeExpEnum)((sysFlagNew[2] & 0x08) >> 3);
                result = true;
            }
            return result;
        }

        public bool setWarningRange(BloodParameter1 bgType, int LowerValue, int UpperValue)
        {
            bool result = false;
            int minVal = 0;
            int maxVal = 0;
            // Only the Gen, AC and PC types are accepted. Each bound is sent as one byte, so both
            // must be in 1..255 with upper above lower: (70, 180) is sent, while (0, 180) or (180,
            // 70) return false with nothing sent.
            if ((bgType == BloodParameter1.Gen || bgType == BloodParameter1.AC || bgType == BloodParameter1.PC))
            {
                if (LowerValue > 0 && LowerValue <= 255 && UpperValue > 0 && UpperValue <= 255 && UpperValue > LowerValue)
                {                   
                    AbstractConnection conn = connection;
                    byte[] rec1 = conn.SendAndReceive(new byte[] { 0x51, 0x3F, (byte)bgType, 0x00, (byte)LowerValue, (byte)UpperValue, 0xA3 }, 8);
                    if (rec1 != null && rec1.Length == 8)
                    {
                        // The write counts only when a read-back returns exactly the requested
                        // bounds.
                        result = readWarningRange(bgType, ref minVal, ref maxVal);
                        if (result && minVal == LowerValue && maxVal == UpperValue)
                            result = true;
                        else
                            result = false;
                    }
                }
            }

            return result;
        }

        public bool readWarningRange(BloodParameter1 bgType, ref int LowerValue, ref int UpperValue)
        {
            bool result = false;
            try
            {
                if (bgType == BloodParameter1.Gen || bgType == BloodParameter1.AC || bgType == BloodParameter1.PC)
                {
                    AbstractConnection conn = connection;
                    byte[] rec1 = conn.SendAndReceive(new byte[] { 0x51, 0x2F, (byte)bgType, 0x00, 0x00, 0x00, 0xA3 }, 8);

                    if (rec1 != null && rec1.Length == 8)
                    {
                        // The bounds are the raw reply bytes 4 and 5, unscaled, which is the form
                        // setWarningRange compares against.
                        LowerValue = rec1[4];
                        UpperValue = rec1[5];
                        result = true;
                    }
                }

                return result;
            }
            catch
            {
                return false;
            }
        }

        public bool readMeasureRange(BloodParameter2 bloodType, ref int lowValue, ref int HighValue)
        {
            bool result = false;
            byte[] recsLo;
            byte[] recsHi;

            byte[] dataBufferLo = new byte[7] { 0x51, 0x2F, 0xA2, 0x00, 0x00, 0x00, 0xA3 };
            byte[] dataBufferHi = new byte[7] { 0x51, 0x2F, 0xA2, 0x00, 0x00, 0x00, 0xA3 };

            byte paraLowByte = 0;
            byte paraHiByte = 1;
            int tempTimeOut = 0;
            try
            {
                // Each parameter maps to two byte-3 values, one for the low request frame and one
                // for the high frame. Any other parameter returns false without sending anything.
                switch (bloodType)
                {
                    case BloodParameter2.Glucose:
                        paraLowByte = 0x00;
                        paraHiByte = 0x01;
                        break;
                    case BloodParameter2.Ketone:
                        paraLowByte = 0x01;
                        paraHiByte = 0x00;
                        break;
                    case BloodParameter2.UA:
                        paraLowByte = 0x02;
                        paraHiByte = 0x00;
                        break;
                    case BloodParameter2.CHOL:
                        paraLowByte = 0x03;
                        paraHiByte = 0x00;
                        break;
                    case BloodParameter2.HB:
                        paraLowByte = 0x04;
                        paraHiByte = 0x01;
                        break;
                    case BloodParameter2.Lactate:
                        paraLowByte = 0x05;
                        paraHiByte = 0x00;
                        break;
                    case BloodParameter2.HCT://HCT
                        paraLowByte = 0x06;
                        paraHiByte = 0x00;
                        break;
                    default:
                        return result;
                }
                dataBufferLo[3] = paraLowByte;
                dataBufferHi[3] = paraHiByte;
                // The path is chosen from meterInfo, so this relies on the info having been read
                // already, for example by GetMeterInfo.
                switch (meterInfo.ProjectNo)
                {
                    case "4261":// SD系統試片 當校正時
                        // Project 4261 must be switched into the BGM module mode for this read and
                        // sends only the low frame. If the switch fails, nothing is sent and false
                        // is returned.
                        if (SwitchMode(ModuleModeEnum.BGM))
                        {
                            tempTimeOut = connection.RxTimeoutInMs;
                            // Original timeout is restored after the read; on an exception the catch
                            // switches back to MCU and restores it.
                            connection.RxTimeoutInMs = 1200;
                            recsLo = connection.SendAndReceive(dataBufferLo, 8);
                            if (recsLo != null && recsLo.Length == 8 && recsLo[0] == 0x51
                                 && recsLo[1] == 0x2F && recsLo[2] == 0xA2 && recsLo[3] == dataBufferLo[3])
                            {
                                // An all-zero reply means no range; values on this path are used
                                // unscaled.
                                if (recsLo[4] == 0 && recsLo[5] == 0)
                                {
                                    result = false;
                                }
                                else
                                {
                                    lowValue = recsLo[4];
                                    HighValue = recsLo[5];
                                    result = true;
                                }
                            }
                            SwitchMode(ModuleModeEnum.MCU);
                            connection.RxTimeoutInMs = tempTimeOut;
                        }
                        break;
                    default:
                        recsLo = connection.SendAndReceive(dataBufferLo, 8);
                        recsHi = connection.SendAndReceive(dataBufferHi, 8);
                        // A reply counts only if it echoes the first four bytes of the low frame.
                        // It is rejected when its bytes 4-5 are zero or equal those of the high
                        // frame's reply.
                        if (recsLo != null && recsLo.Length == 8 && recsLo[0] == 0x51
                            && recsLo[1] == 0x2F && recsLo[2] == 0xA2 && recsLo[3] == dataBufferLo[3])
                        {
                            if ((recsLo[4] == 0 && recsLo[5] == 0) ||
                                (recsLo[4] == recsHi[4] && recsLo[5] == recsHi[5]))
                            {
                                result = false;
                            }
                            else
                            {
                                lowValue = recsLo[4];
                                HighValue = recsLo[5];

                                // Glucose and CHOL come back divided by ten, so bytes 2 and 60
                                // give 20..600.
                                if ((bloodType == BloodParameter2.Glucose || bloodType == BloodParameter2.CHOL))
                                {
                                    lowValue = lowValue * 10;
                                    HighValue = HighValue * 10;
                                }
                                result = true;
                            }
                        }
                        break;
                }
                
                return result;
            }
            catch
            {
                // A 4261 read that throws still switches the module back to MCU, as the normal
                // path does.
                if (meterInfo.ProjectNo == "4261")
                {
                    SwitchMode(ModuleModeEnum.MCU);
                    // Zero: the error came before the timeout was changed.
                    if (tempTimeOut != 0) connection.RxTimeoutInMs = tempTimeOut;
                }

                return false;
            }
        }
        private bool SwitchMode(ModuleModeEnum mType)
        {
            bool result = false;
            byte[] recsLo;
            byte[] dataBufferLo = new byte[7] { 0x51, 0xBE, (byte)mType, 0x00, 0x00, 0x00, 0xA3 };
            try
            {
                recsLo = connection.SendAndReceive(dataBufferLo, 8);
                // The switch succeeds only when reply byte 2 echoes the requested mode; a short
                // reply or an exception gives false.
                if (recsLo != null && recsLo.Length == 8)
                {
                    if (recsLo[2] == (byte)mType)
                        result = true;
                }

                return result;
            }
            catch
            {
                return false;
            }

        }
        /// <summary>
        /// The mode value is sent as byte 2 of the switch request.
        /// </summary>
        private enum ModuleModeEnum : byte
        {
            BGM = 0xBA,
            MCU = 205,
        }
    }
}

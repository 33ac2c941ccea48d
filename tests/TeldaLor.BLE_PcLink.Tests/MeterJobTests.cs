/*
 * Runs the library end to end over the simulated Bluetooth service: each test writes key=value
 * meter files into its own temporary folder, lists them in the environment, opens a meter through
 * MeterManager.GetConnectedMeter on a per-instance BLEConnection, and checks what the library
 * decodes from the replies. Lines in a meter body choose the records, ranges and settings the
 * meter holds, and fault= lines choose how it misbehaves. Test parallelization is turned off for
 * the assembly because every test overwrites the same process-wide environment variable. Dispose
 * disconnects the connection and deletes the folder after each test.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using TeldaLor.BLE_PcLink.Connection;
using TeldaLor.BLE_PcLink.Exceptions;
using TeldaLor.BLE_PcLink.Meter;
using TeldaLor.BLE_PcLink.Meter.Record;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TeldaLor.BLE_PcLink.Tests
{
    /// <summary>
    /// Runs the library's jobs through BLEConnection and MeterManager against meter files each test writes; the
    /// TELDALOR_METERS variable names them.
    /// </summary>
    public class MeterJobTests : IDisposable
    {
        /// <summary>
        /// {0} fills both the project number and the TD- device name, {1} the sub-model and {2} the
        /// user count; the clock line sets the meter time that the clock tests expect GetDateTime
        /// to return.
        /// </summary>
        const string Header = "name=TD-{0}\nproject={0}\nsubmodel={1}\nusers={2}\nclock=2024-03-01 09:30\n";
        /// <summary>
        /// A folder unique to each test instance, so meter files from one test never reach another.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "teldalor-" + Guid.NewGuid().ToString("N"));
        readonly BLEConnection conn = new BLEConnection();

        public MeterJobTests() { Directory.CreateDirectory(dir); }

        public void Dispose()
        {
            conn.DisconnectMeter();
            Directory.Delete(dir, true);
        }

        /// <summary>Writes the meter files and names them all in TELDALOR_METERS.</summary>
        void Meters(params string[] bodies)
        {
            // File names depend only on position; for example, two bodies give 0.meter and
            // 1.meter. With no bodies, no file is written and no meter is listed.
            string[] files = bodies.Select((b, i) => Path.Combine(dir, i + ".meter")).ToArray();
            for (int i = 0; i < bodies.Length; i++) File.WriteAllText(files[i], bodies[i]);
            // Joined with the platform's path separator, so the list splits the same way on every
            // OS.
            Environment.SetEnvironmentVariable("TELDALOR_METERS", string.Join(Path.PathSeparator.ToString(), files));
        }

        /// <summary>
        /// Builds one file with the mac line first, then the header, then the test's own lines, and
        /// casts the opened meter to the class the test expects; a meter of another class throws
        /// InvalidCastException here.
        /// </summary>
        T Open<T>(MeterType type, string mac, string project, string body, string subModel = "A", int users = 1) where T : AbstractMeter
        {
            Meters("mac=" + mac + "\n" + string.Format(Header, project, subModel, users) + body);
            return (T)MeterManager.GetConnectedMeter(conn, type, mac);
        }

        GenBgmMeter Bg(string body, string project = "4238") { return Open<GenBgmMeter>(MeterType.BG, "C4BE84A14238", project, body); }
        GenBpmMeter Bp(string body) { return Open<GenBpmMeter>(MeterType.BP, "C4BE84A13128", "3128", body); }
        /// <summary>
        /// Every SPO2 meter gets a live line, whose values the real-time and monitoring tests
        /// expect back.
        /// </summary>
        GenSPO2Meter Spo2(string body) { return Open<GenSPO2Meter>(MeterType.SPO2, "C4BE84A18255", "8255", "live=97 72\n" + body); }

        [Fact]
        public void FindsTheListedMeters()
        {
            Meters("mac=c4be84a14238\nname=TD-4238\n", "mac=C4BE84A13128\nname=TD-3128\n");
            List<BLEConnection.BLE_devices> found = conn.Find_BLE_Devices();
            // The first file holds its MAC in lower case, yet the expected list is upper case and
            // in file order.
            Assert.Equal(new[] { "C4BE84A14238:TD-4238", "C4BE84A13128:TD-3128" }, found.Select(d => d.MAC + ":" + d.deviceName));
        }

        [Fact]
        public void NoMeterOrUnknownMacFailsToConnect()
        {
            // An empty list makes the search find nothing and GetConnectedMeter throw, while
            // ConnectMeter with an unlisted MAC only returns false.
            Meters();
            Assert.Empty(conn.Find_BLE_Devices());
            Assert.Throws<ConnectToMeterException>(() => MeterManager.GetConnectedMeter(conn, MeterType.BG, "C4BE84A14238"));
            Meters("mac=C4BE84A13128\nname=TD-3128\n");
            Assert.False(conn.ConnectMeter("C4BE84A1FFFF"));
        }

        [Fact]
        public void FailedDeviceSearchTimesOut()
        {
            // A meter file that cannot be read makes the device search throw.
            Environment.SetEnvironmentVariable("TELDALOR_METERS", Path.Combine(dir, "missing.meter"));
            // A short search limit, so the expected TimeoutException arrives without a long wait.
            conn.TimeoutForFindDevices = 300;
            Assert.Throws<TimeoutException>(() => conn.Find_BLE_Devices());
        }

        [Fact]
        public void ConnectsDisconnectsAndReconnects()
        {
            GenBpmMeter meter = Bp("");
            Assert.Equal("3128", meter.GetMeterInfo().ProjectNo);
            meter.Disconnect();
            // After Disconnect, commands must fail until Connect succeeds again, and the same
            // connection can then be reopened through MeterManager.
            Assert.ThrowsAny<Exception>(() => meter.GetDateTime());
            Assert.True(meter.Connect("C4BE84A13128"));
            Assert.Equal(new DateTime(2024, 3, 1, 9, 30, 0), meter.GetDateTime());
            conn.DisconnectMeter();
            Assert.Equal("3128", MeterManager.GetConnectedMeter(conn, MeterType.BP, "C4BE84A13128").GetMeterInfo().ProjectNo);
        }

        [Fact]
        public void ReconnectsAndSendsAgainWhenTheLinkDrops()
        {
            // fault=drop makes the simulated meter drop the link, which closes the service; both
            // reads are still expected to succeed, so the library has to reopen the service and
            // send the command again.
            GenBpmMeter meter = Bp("fault=drop\n");
            Assert.Equal(new DateTime(2024, 3, 1, 9, 30, 0), meter.GetDateTime());
            Assert.Equal("3128", meter.GetMeterInfo().ProjectNo);
        }

        [Fact]
        public void ReadsMeterInfoFirmwareAndSerialNumber()
        {
            GenBgmMeter meter = Bg("firmware=2023-05-10 1 3\nserial=10002DF10F182E02\n");
            MeterInfo info = meter.GetMeterInfo();
            Assert.Equal("4238/A/1", info.ProjectNo + "/" + info.SubModel + "/" + info.UserNumber);
            FirmwareInfo fw = meter.GetFirmwareInfo();
            Assert.Equal("2023-05-10 1 3", fw.Year + "-" + fw.Month + "-" + fw.Day + " " + fw.MaskRev + " " + fw.FirmwareRev);
            // The serial is expected in lower case even when the meter file holds it in upper
            // case.
            Assert.Equal("10002df10f182e02", meter.GetSerialNumber());
        }

        [Fact]
        public void MeterInfoOfOlderModelsComesFromTheModelQuery()
        {
            // With project 0000 in the header, the expected project number comes from model=42,
            // padded to four digits, and the sub-model is empty.
            MeterInfo info = Bg("model=42\n", "0000").GetMeterInfo();
            Assert.Equal("0042//1", info.ProjectNo + "/" + info.SubModel + "/" + info.UserNumber);
        }

        [Fact]
        public void ReadsAndSetsTheClock()
        {
            GenBpmMeter meter = Bp("");
            Assert.Equal(new DateTime(2024, 3, 1, 9, 30, 0), meter.GetDateTime());
            // Seconds are dropped: setting 23:59:40 reads back as 23:59:00.
            meter.SetDateTime(new DateTime(2025, 12, 31, 23, 59, 40));
            Assert.Equal(new DateTime(2025, 12, 31, 23, 59, 0), meter.GetDateTime());
        }

        [Fact]
        public void ReadsGlucoseRecordsWithStatusFromTheMeterRange()
        {
            // Each status is judged against the range line for its record's type: ketone 200
            // against Ketone 2 9 gives High. The value 65535 is expected as Invalid, and a record
            // without meal= reads as Gen.
            GenBgmMeter meter = Bg("range=Glucose 7 30\nrange=Ketone 2 9\n" +
                "record=2024-02-27 07:10 glucose=50 meal=AC\nrecord=2024-02-28 12:40 glucose=120 meal=PC\n" +
                "record=2024-02-29 19:20 glucose=350 meal=Exercise\nrecord=2024-02-29 20:00 glucose=65535\n" +
                "record=2024-02-29 21:00 glucose=200 type=Ketone meal=QC\n");
            // The invalid record still counts, so all five records are included.
            Assert.Equal(5, meter.GetRecordAmount(MeterUserNo.CurrentUser));
            List<BloodGlucose> recs = meter.GetAllRecord(MeterUserNo.CurrentUser).Cast<BloodGlucose>().ToList();
            // Records come back newest first, so recs[4] is the oldest record.
            Assert.Equal(new[] { "21:00 200 QC Ketone High", "20:00 65535 Gen Glucose Invalid", "19:20 350 Exercise Glucose High",
                "12:40 120 PC Glucose Normal", "07:10 50 AC Glucose Low" },
                recs.Select(r => r.MeasureDateTime.ToString("HH:mm") + " " + r.Value + " " + r.BloodPara1 + " " + r.BloodPara2 + " " + r.MeasuredStatus));
            Assert.Equal(new DateTime(2024, 2, 27, 7, 10, 0), recs[4].MeasureDateTime);
        }

        [Fact]
        public void ReadsEachUsersGlucoseRecordsFromATwoUserMeter()
        {
            // Two users with sub-model A; user= sends each record to one user's list, and each
            // list is read newest first.
            GenBgmMeter meter = Open<GenBgmMeter>(MeterType.BG, "C4BE84A14238", "4238", "record=2024-02-27 07:10 glucose=98 user=1\n" +
                "record=2024-02-28 07:10 glucose=104 user=1\nrecord=2024-02-27 08:00 glucose=150 user=2\n", "A", 2);
            Assert.Equal(new[] { 104, 98 }, meter.GetAllRecord(MeterUserNo.User1).Cast<BloodGlucose>().Select(r => r.Value));
            Assert.Equal(new[] { 150 }, meter.GetAllRecord(MeterUserNo.User2).Cast<BloodGlucose>().Select(r => r.Value));
        }

        [Fact]
        public void GlucoseStatusFallsBackToDefaultRanges()
        {
            // With no range lines, the newest-first order gives 600 as Normal, 601 as High and 15
            // as Low, so 600 is still inside the default range.
            GenBgmMeter meter = Bg("record=2024-02-27 07:10 glucose=15\nrecord=2024-02-28 07:10 glucose=601\nrecord=2024-02-29 07:10 glucose=600\n");
            Assert.Equal("Normal High Low", string.Join(" ",
                meter.GetAllRecord(MeterUserNo.CurrentUser).Cast<BloodGlucose>().Select(r => r.MeasuredStatus)));
        }

        [Fact]
        public void CountsModelsThatReportTheirNewestIndex()
        {
            // Project 4240 with count=lastindex reports its newest index, and two records are
            // still expected to count as 2.
            Assert.Equal(2, Bg("count=lastindex\nrecord=2024-02-27 07:10 glucose=90\nrecord=2024-02-28 07:10 glucose=95\n", "4240")
                .GetRecordAmount(MeterUserNo.CurrentUser));
        }

        [Fact]
        public void ReadsBloodPressureRecords()
        {
            // The first record has no map=, so the expected mean is derived: (128 + 2×82) / 3 =
            // 292 / 3, which truncates to 97. The second record's arrhythmia, ihb and avg lines
            // show up as True, AtrailFibrillation and True.
            GenBpmMeter meter = Bp("record=2024-02-27 08:00 sys=128 dia=82 pulse=71\nrecord=2024-02-28 08:05 sys=135 dia=88 map=104 pulse=76 arrhythmia=1 ihb=3 avg=1\n");
            List<BloodPressure> recs = meter.GetAllRecord(MeterUserNo.User1).Cast<BloodPressure>().ToList();
            Assert.Equal(new[] { "2024-02-28 08:05 135/88 104 76 True AtrailFibrillation True", "2024-02-27 08:00 128/82 97 71 False Normal False" },
                recs.Select(r => r.MeasureDateTime.ToString("yyyy-MM-dd HH:mm") + " " + r.Systolic + "/" + r.Diastolic + " " + r.MeanPreasure
                    + " " + r.Pulse + " " + r.IsArrhythmia + " " + r.IHBStatus + " " + r.IsAvg));
        }

        [Fact]
        public void ReadsGlucoseAndBloodPressureRecordsPerUser()
        {
            // Sub-model E with two users; user 1's list puts the 07:35 pressure record before the
            // 07:30 glucose record. User 2's glucose of 15 reads as Low, which matches the
            // default-range case above.
            GenBgmAndBpmMeter meter = Open<GenBgmAndBpmMeter>(MeterType.BGandBP, "C4BE84A13261", "3261",
                "record=2024-02-27 07:30 glucose=112 meal=AC user=1\nrecord=2024-02-27 07:35 sys=131 dia=84 pulse=72 user=1\n" +
                "record=2024-02-28 08:15 glucose=15 user=2\n", "E", 2);
            Assert.Equal(2, meter.GetRecordAmount(MeterUserNo.User1));
            Assert.Equal(1, meter.GetRecordAmount(MeterUserNo.User2));
            List<AbstractRecord> user1 = meter.GetAllRecord(MeterUserNo.User1);
            Assert.Equal(131, ((BloodPressure)user1[0]).Systolic);
            BloodGlucose2in1 bg = (BloodGlucose2in1)user1[1];
            Assert.Equal("112 AC Normal", bg.Glucose + " " + bg.BloodPara1 + " " + bg.MeasuredStatus);
            Assert.Equal(BloodMeasuredStatus.Low, ((BloodGlucose2in1)meter.GetRecord(0, MeterUserNo.User2)).MeasuredStatus);
        }

        [Fact]
        public void ReadsThermometerRecords()
        {
            // The 24.1 reading with site=Room still comes back with its own type, newest first.
            GenIrtMeter meter = Open<GenIrtMeter>(MeterType.IRT, "C4BE84A11261", "1261",
                "record=2024-02-27 21:00 temp=36.6 ambient=22.5 site=Forehead\nrecord=2024-02-28 06:45 temp=24.1 ambient=23 site=Room\n");
            Assert.Equal(new[] { "06:45 24.1 23 Room", "21:00 36.6 22.5 Forehead" }, meter.GetAllRecord(MeterUserNo.CurrentUser)
                .Cast<Temperature>().Select(t => t.MeasureDateTime.ToString("HH:mm") + " " + t.ObjectTemperature + " " + t.AmbientTemperature + " " + t.ObjectType));
        }

        [Fact]
        public void ReadsSpo2RecordsAndRealTimeRecord()
        {
            GenSPO2Meter meter = Spo2("record=2024-02-29 07:40 spo2=98 pulse=71\n");
            Spo2Record rec = (Spo2Record)meter.GetAllRecord(MeterUserNo.CurrentUser).Single();
            Assert.Equal("2024-02-29 07:40 98 71", rec.MeasureDateTime.ToString("yyyy-MM-dd HH:mm") + " " + rec.Spo2Value + " " + rec.Pulse);
            Spo2RealTimeRecord now = meter.GetRealTimeRecord();
            Assert.Equal("97 72", now.Spo2Value + " " + now.Pulse);
        }

        [Fact]
        public void Spo2MonitoringAndWaveformRaiseEvents()
        {
            // Notifications arrive on worker threads, so each list is locked both when handlers
            // add to it and when the test asserts on it. The sleep gives the events time to arrive
            // before monitoring is turned off.
            GenSPO2Meter meter = Spo2("");
            List<Spo2Monitor> live = new List<Spo2Monitor>();
            List<Spo2Wave> ir = new List<Spo2Wave>(), red = new List<Spo2Wave>();
            meter.SPO2RealtimeDataEvent += m => { lock (live) live.Add(m); };
            meter.SPO2IRWaveEvent += w => { lock (ir) ir.Add(w); };
            meter.SPO2RWaveEvent += w => { lock (red) red.Add(w); };
            Assert.True(meter.SPO2Monitoring(GenSPO2Meter.Monitor.Enable));
            Assert.True(meter.SPO2displayWaveform(GenSPO2Meter.Waveform.Enable));
            Thread.Sleep(300);
            Assert.True(meter.SPO2Monitoring(GenSPO2Meter.Monitor.Disable));
            Assert.True(meter.SPO2displayWaveform(GenSPO2Meter.Waveform.Disable));
            lock (live) Assert.All(live, m => Assert.Equal("Normal 97 72", m.MeasureType + " " + m.Spo2Value + " " + m.Pulse));
            Assert.NotEmpty(live);
            // At least one IR sample must have two different wave values, each between 0 and 4096
            // exclusive.
            lock (ir) Assert.Contains(ir, w => w.Wave0 != w.Wave1 && w.Wave0 > 0 && w.Wave0 < 4096);
            lock (red) Assert.NotEmpty(red);
        }

        [Fact]
        public void ClearsRecords()
        {
            GenBpmMeter meter = Bp("record=2024-02-27 08:00 sys=128 dia=82 pulse=71\n");
            meter.ClearAllRecords(MeterUserNo.CurrentUser);
            Assert.Equal(0, meter.GetRecordAmount(MeterUserNo.CurrentUser));
        }

        [Fact]
        public void ClearIsRefusedForModelsThatNeedUnlock()
        {
            // Project 4240 with count=lastindex refuses the clear with
            // NotSupportToEndUserException and keeps its record.
            GenBgmMeter locked = Bg("count=lastindex\nrecord=2024-02-27 07:10 glucose=90\n", "4240");
            Assert.Throws<NotSupportToEndUserException>(() => locked.ClearAllRecords(MeterUserNo.CurrentUser));
            Assert.Equal(1, locked.GetRecordAmount(MeterUserNo.CurrentUser));
        }

        [Fact]
        public void PowerOffSilencesTheMeter()
        {
            GenBpmMeter meter = Bp("");
            // After PowerOff the simulated meter stops answering, so the next command is expected
            // to time out.
            Assert.True(meter.PowerOff());
            Assert.Throws<TimeoutException>(() => meter.GetDateTime());
        }

        [Fact]
        public void ReadsSystemFlagAndSetsWarningRange()
        {
            GenBgmMeter meter = Bg("sysflag=09\nwarning=AC 70 130\n");
            BGSystemFlag flag = new BGSystemFlag();
            Assert.True(meter.readBGSystemFlag(ref flag));
            Assert.Equal(BGUnitEnum.mmolL, flag.BGUnit);
            Assert.Equal(TimeExpEnum.Exp12, flag.TimeExpression);
            int low = 0, high = 0;
            Assert.True(meter.readWarningRange(BloodParameter1.AC, ref low, ref high));
            Assert.Equal(new[] { 70, 130 }, new[] { low, high });
            Assert.True(meter.setWarningRange(BloodParameter1.PC, 90, 180));
            // A low bound above the high bound is refused with false and leaves the 90–180 PC
            // range in place.
            Assert.False(meter.setWarningRange(BloodParameter1.PC, 180, 90));
            Assert.True(meter.readWarningRange(BloodParameter1.PC, ref low, ref high));
            Assert.Equal(new[] { 90, 180 }, new[] { low, high });
        }

        [Theory]
        [InlineData("checksum", typeof(CheckSumException))]
        [InlineData("echo", typeof(MeterCommandException))]
        [InlineData("silent", typeof(TimeoutException))]
        public void BadRepliesFailTheCommand(string fault, Type expected)
        {
            // Each fault maps to its own exception: a bad checksum, a wrong echo or no reply at
            // all.
            GenBpmMeter meter = Bp("fault=" + fault + "\n");
            Assert.Throws(expected, () => meter.GetMeterInfo());
        }
    }
}

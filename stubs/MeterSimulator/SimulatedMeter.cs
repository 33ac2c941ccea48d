// Stand-in for the meter device at the other end of every link: a simulated glucose, blood pressure, thermometer or
// SPO2 meter that answers the 0x51 command frames from a state loaded from a plain meter file.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace MeterSimulator
{
    /// <summary>
    /// One simulated meter. Every command is 0x51, cmd, d2..d5, 0xA3 and a one-byte sum; every reply is
    /// 0x51, cmd, d2..d5, 0xA5 and a one-byte sum. Set time, flags, warning ranges and clearing are kept in memory.
    /// </summary>
    public class SimulatedMeter
    {
        /// <summary>Names the meter file(s), several separated by Path.PathSeparator.</summary>
        public const string MetersVariable = "TELDALOR_METERS";

        static readonly Dictionary<string, SimulatedMeter> loaded = new Dictionary<string, SimulatedMeter>();
        static readonly string[] meals = { "Gen", "AC", "PC", "QC", "Exercise" };
        static readonly string[] sites = { "Ear", "Forehead", "Rectal", "Armpit", "ObjectSurface", "Room" };
        static readonly Dictionary<string, int> substances = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase)
            { { "Glucose", 0 }, { "HCT", 6 }, { "Ketone", 7 }, { "UA", 8 }, { "CHOL", 9 }, { "HB", 11 }, { "Lactate", 12 } };
        // The measure-range query (0x2F 0xA2) names the parameter by its own code, not by the record's substance code.
        static readonly Dictionary<string, int> rangeCodes = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase)
            { { "Glucose", 0 }, { "Ketone", 1 }, { "UA", 2 }, { "CHOL", 3 }, { "HB", 4 }, { "Lactate", 5 }, { "HCT", 6 } };

        public string Mac { get; private set; }
        public string Name { get; private set; }

        int project, model, subModel, users = 1, currentUser = 1, firmMask, firmRev, liveSpo2, livePulse;
        bool lastIndexCount, hasSensor, poweredOff;
        string fault = "";
        byte sysFlag;
        byte[] serial = new byte[8];
        DateTime clock, clockSetAt, firmDate = new DateTime(2000, 1, 1);
        readonly Dictionary<int, byte[]> measureRanges = new Dictionary<int, byte[]>();
        readonly Dictionary<int, byte[]> warningRanges = new Dictionary<int, byte[]>();
        readonly Dictionary<int, List<byte[]>> records = new Dictionary<int, List<byte[]>>();

        /// <summary>
        /// The meters the variable names, each file loaded once so that its state lasts for the whole run.
        /// </summary>
        public static List<SimulatedMeter> LoadAll()
        {
            string files = Environment.GetEnvironmentVariable(MetersVariable) ?? "";
            List<SimulatedMeter> meters = new List<SimulatedMeter>();
            lock (loaded)
            {
                foreach (string file in files.Split(new[] { Path.PathSeparator }, StringSplitOptions.RemoveEmptyEntries))
                {
                    string path = Path.GetFullPath(file);
                    if (!loaded.ContainsKey(path))
                        loaded[path] = Load(path);
                    meters.Add(loaded[path]);
                }
            }
            return meters;
        }

        /// <summary>The meter with this MAC (12 hex digits, any case), or null.</summary>
        public static SimulatedMeter Find(string mac)
        {
            return LoadAll().FirstOrDefault(m => string.Equals(m.Mac, mac, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Reads a meter file: one "key=value" a line, '#' starts a comment.
        /// </summary>
        public static SimulatedMeter Load(string path)
        {
            SimulatedMeter m = new SimulatedMeter();
            List<KeyValuePair<DateTime, byte[]>>[] byUser = new List<KeyValuePair<DateTime, byte[]>>[256];
            foreach (string raw in File.ReadAllLines(path))
            {
                string line = raw.Split('#')[0].Trim();
                int eq = line.IndexOf('=');
                if (eq < 0) continue;
                string key = line.Substring(0, eq).Trim().ToLowerInvariant();
                string value = line.Substring(eq + 1).Trim();
                string[] words = value.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                switch (key)
                {
                    case "mac": m.Mac = value.Replace(":", "").ToUpperInvariant(); break;
                    case "name": m.Name = value; break;
                    case "project": m.project = Convert.ToInt32(value, 16); break;
                    case "model": m.model = int.Parse(value); break;
                    case "submodel": m.subModel = value.Length == 0 ? 0 : char.ToUpperInvariant(value[0]) - 64; break;
                    case "users": m.users = int.Parse(value); break;
                    case "currentuser": m.currentUser = int.Parse(value); break;
                    case "clock": m.SetClock(DateTime.Parse(value, CultureInfo.InvariantCulture)); break;
                    case "firmware":
                        m.firmDate = DateTime.Parse(words[0], CultureInfo.InvariantCulture);
                        m.firmMask = int.Parse(words[1]);
                        m.firmRev = int.Parse(words[2]);
                        break;
                    case "serial":
                        for (int i = 0; i < 8; i++) m.serial[i] = Convert.ToByte(value.Substring(2 * i, 2), 16);
                        break;
                    case "sysflag": m.sysFlag = Convert.ToByte(value, 16); break;
                    case "count": m.lastIndexCount = value.ToLowerInvariant() == "lastindex"; break;
                    case "range": m.measureRanges[rangeCodes[words[0]]] = new[] { byte.Parse(words[1]), byte.Parse(words[2]) }; break;
                    case "warning": m.warningRanges[Array.IndexOf(meals, words[0])] = new[] { byte.Parse(words[1]), byte.Parse(words[2]) }; break;
                    case "live":
                        m.hasSensor = true;
                        m.liveSpo2 = int.Parse(words[0]);
                        m.livePulse = int.Parse(words[1]);
                        break;
                    case "fault": m.fault = value.ToLowerInvariant(); break;
                    case "record":
                        Dictionary<string, string> f = words.Skip(2).Select(w => w.Split('='))
                            .ToDictionary(p => p[0].ToLowerInvariant(), p => p.Length > 1 ? p[1] : "1");
                        DateTime when = DateTime.Parse(words[0] + " " + words[1], CultureInfo.InvariantCulture);
                        int user = f.ContainsKey("user") ? int.Parse(f["user"]) : 1;
                        if (byUser[user] == null) byUser[user] = new List<KeyValuePair<DateTime, byte[]>>();
                        byUser[user].Add(new KeyValuePair<DateTime, byte[]>(when, EncodeRecord(when, f)));
                        break;
                }
            }
            if (m.clockSetAt == default(DateTime)) m.SetClock(DateTime.Now);
            // Index 0 is the newest record, as the meters hand them out.
            for (int u = 0; u < byUser.Length; u++)
                if (byUser[u] != null)
                    m.records[u] = byUser[u].OrderByDescending(r => r.Key).Select(r => r.Value).ToList();
            return m;
        }

        /// <summary>
        /// Packs a record into the eight data bytes that the 0x25 (bytes 0-3) and 0x26 (bytes 4-7) replies carry.
        /// </summary>
        static byte[] EncodeRecord(DateTime when, Dictionary<string, string> f)
        {
            byte[] date = PackDate(when);
            byte[] r = { date[0], date[1], (byte)when.Minute, (byte)when.Hour, 0, 0, 0, 0 };
            Func<string, int, int> num = (k, d) => f.ContainsKey(k) ? int.Parse(f[k]) : d;
            Func<string, int> tenths = k => f.ContainsKey(k) ? (int)Math.Round(decimal.Parse(f[k], CultureInfo.InvariantCulture) * 10) : 0;
            int value;
            if (f.ContainsKey("glucose"))
            {
                int meal = f.ContainsKey("meal") ? Array.IndexOf(meals, f["meal"]) : 0;
                value = num("glucose", 0);
                if (meal == 4) r[3] |= 4 << 5;
                r[6] = (byte)num("ambient", 25);
                r[7] = (byte)(((meal & 3) << 6) | (substances[f.ContainsKey("type") ? f["type"] : "Glucose"] << 2));
            }
            else if (f.ContainsKey("sys"))
            {
                int sys = num("sys", 0), dia = num("dia", 0);
                r[2] |= (byte)(0x80 | (num("arrhythmia", 0) << 6));
                r[3] |= (byte)((num("ihb", 0) << 5) | (num("avg", 0) << 7));
                r[5] = (byte)num("map", dia + (sys - dia) / 3);
                r[6] = (byte)dia;
                r[7] = (byte)num("pulse", 0);
                value = sys;
            }
            else if (f.ContainsKey("temp"))
            {
                int site = f.ContainsKey("site") ? Array.IndexOf(sites, f["site"]) : 0;
                r[2] |= (byte)((site & 3) << 6);
                r[3] |= (byte)((site >> 2) << 5);
                int ambient = tenths("ambient");
                r[6] = (byte)ambient;
                r[7] = (byte)(ambient >> 8);
                value = tenths("temp");
            }
            else
            {
                value = num("spo2", 0);
                r[7] = (byte)num("pulse", 0);
            }
            r[4] = (byte)value;
            if (!f.ContainsKey("sys")) r[5] = (byte)(value >> 8);
            return r;
        }

        /// <summary>Day in bits 0-4 of the first byte, month in bits 5-7 and bit 0 of the second, year-2000 above it.</summary>
        static byte[] PackDate(DateTime d)
        {
            return new[] { (byte)(((d.Month & 7) << 5) | d.Day), (byte)(((d.Year - 2000) << 1) | (d.Month >> 3)) };
        }

        static DateTime UnpackDate(byte b0, byte b1, int hour, int minute)
        {
            return new DateTime((b1 >> 1) + 2000, (b0 >> 5) | ((b1 & 1) << 3), b0 & 0x1F, hour, minute, 0);
        }

        void SetClock(DateTime value)
        {
            clock = value.AddSeconds(-value.Second);
            clockSetAt = DateTime.Now;
        }

        List<byte[]> UserRecords(int user)
        {
            int u = user == 0 ? currentUser : user;
            if (!records.ContainsKey(u)) records[u] = new List<byte[]>();
            return records[u];
        }

        /// <summary>
        /// Hands the meter one command frame (eight bytes, sum last) and returns what it sends back: the reply, then
        /// any live frames it starts streaming. A silent meter, a bad frame or an unknown command give no frames; a
        /// meter that drops its link (fault=drop) throws on the first command and answers again after that.
        /// </summary>
        public List<byte[]> Answer(byte[] command)
        {
            List<byte[]> frames = new List<byte[]>();
            lock (this)
            {
                if (fault == "drop")
                {
                    fault = "";
                    throw new IOException("The meter dropped the link.");
                }
                if (poweredOff || fault == "silent" || command.Length != 8 || command[0] != 0x51
                    || command[7] != Sum(command, 7))
                    return frames;
                byte cmd = command[1];
                byte[] d = { command[2], command[3], command[4], command[5] };
                int index = command[2] + (command[3] << 8);
                DateTime now = clock + (DateTime.Now - clockSetAt);
                switch (cmd)
                {
                    case 0x21: d = new byte[] { sysFlag, 0, 0, 0 }; break;
                    case 0x31: sysFlag = command[2]; break;
                    case 0x22: d[2] = (byte)model; d[3] = (byte)(model >> 8); break;
                    case 0x23:
                        byte[] date = PackDate(now);
                        d = new byte[] { date[0], date[1], (byte)now.Minute, (byte)now.Hour };
                        break;
                    case 0x33: SetClock(UnpackDate(command[2], command[3], command[5], command[4])); break;
                    case 0x24: d = new byte[] { (byte)project, (byte)(project >> 8), (byte)subModel, (byte)users }; break;
                    case 0x25:
                    case 0x26:
                        List<byte[]> list = UserRecords(command[5]);
                        if (index >= list.Count) return frames;
                        Array.Copy(list[index], cmd == 0x25 ? 0 : 4, d, 0, 4);
                        break;
                    case 0x27: d = new[] { serial[7], serial[6], serial[5], serial[4] }; break;
                    case 0x28: d = new[] { serial[3], serial[2], serial[1], serial[0] }; break;
                    case 0x29:
                        byte[] fw = PackDate(firmDate);
                        d = new byte[] { fw[0], fw[1], (byte)firmMask, (byte)firmRev };
                        break;
                    case 0x2B:
                        int count = UserRecords(command[2]).Count;
                        // Some models report the index of their newest record, 0xFFFF when empty, instead of a count.
                        int first = lastIndexCount ? (count == 0 ? 0xFFFF : count - 1) : count;
                        d = new byte[] { (byte)first, (byte)(first >> 8), (byte)first, (byte)(first >> 8) };
                        break;
                    case 0x2F:
                        byte[] range;
                        Dictionary<int, byte[]> ranges = command[2] == 0xA2 ? measureRanges : warningRanges;
                        if (!ranges.TryGetValue(command[2] == 0xA2 ? command[3] : command[2], out range)) range = new byte[2];
                        d[2] = range[0];
                        d[3] = range[1];
                        break;
                    case 0x3F: warningRanges[command[2]] = new[] { command[4], command[5] }; break;
                    case 0x32:
                        foreach (List<byte[]> userList in records.Values) userList.Clear();
                        break;
                    case 0x52: UserRecords(users <= 1 ? 0 : command[2]).Clear(); break;
                    case 0x50: poweredOff = true; break;
                    case 0xBE: break;
                    case 0x49:
                        if (!hasSensor) return frames;
                        d = new byte[] { (byte)liveSpo2, (byte)(liveSpo2 >> 8), 0, (byte)livePulse };
                        break;
                    case 0x3A:
                    case 0x47:
                        if (!hasSensor) return frames;
                        break;
                    default:
                        return frames;
                }
                frames.Add(Frame(fault == "echo" ? (byte)(cmd + 1) : cmd, d));
                if (cmd == 0x47 && command[2] == 0x02) frames.AddRange(MonitorFrames());
                if (cmd == 0x47 && command[2] == 0x23) frames.AddRange(WaveFrames());
            }
            return frames;
        }

        /// <summary>Live readings: SPO2, status (0x30 finger in, 0x10 finger off) and pulse.</summary>
        IEnumerable<byte[]> MonitorFrames()
        {
            for (int i = 0; i < 5; i++)
                yield return Frame(0x61, new byte[] { (byte)liveSpo2, (byte)(liveSpo2 > 0 ? 0x30 : 0x10), (byte)livePulse, 0 });
        }

        /// <summary>
        /// Pulse waves sampled at 50 Hz at the live pulse rate, two 12-bit samples a frame: 0x60 infrared, 0x64 red.
        /// </summary>
        IEnumerable<byte[]> WaveFrames()
        {
            for (int k = 0; k < 20; k += 2)
                foreach (byte cmd in new byte[] { 0x60, 0x64 })
                {
                    int[] s = new[] { k, k + 1 }.Select(t => 2048 + (int)((cmd == 0x60 ? 800 : 600)
                        * Math.Sin(2 * Math.PI * livePulse / 60.0 * t / 50))).ToArray();
                    yield return Frame(cmd, new byte[] { (byte)s[1], (byte)(s[1] >> 8), (byte)s[0], (byte)(s[0] >> 8) });
                }
        }

        byte[] Frame(byte cmd, byte[] d)
        {
            byte[] f = { 0x51, cmd, d[0], d[1], d[2], d[3], 0xA5, 0 };
            f[7] = (byte)(Sum(f, 7) + (fault == "checksum" ? 1 : 0));
            return f;
        }

        static byte Sum(byte[] f, int count)
        {
            int sum = 0;
            for (int i = 0; i < count; i++) sum += f[i];
            return (byte)sum;
        }
    }
}

// Stand-in for System.Management (WMI). Under Mono, ManagementObjectSearcher.Get() throws, so this
// assembly answers the four Win32 classes that Utilities.SysInfo asks for from this machine:
// Win32_OperatingSystem, Win32_Processor, Win32_BaseBoard (from /etc/os-release, /proc/cpuinfo,
// /sys/class/dmi/id and Environment) and Win32_LogicalDisk (from DriveInfo). Any other query
// gives an empty collection.
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class ManagementObject
    {
        private readonly Dictionary<string, object> _properties = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public object this[string propertyName]
        {
            get
            {
                // An unknown property gives null in this stub, unlike System.Management, which
                // throws ManagementException.
                object value;
                return _properties.TryGetValue(propertyName, out value) ? value : null;
            }
            set { _properties[propertyName] = value; }
        }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        private readonly List<ManagementObject> _items;

        internal ManagementObjectCollection(List<ManagementObject> items)
        {
            _items = items;
        }

        public int Count
        {
            get { return _items.Count; }
        }

        public IEnumerator GetEnumerator()
        {
            return _items.GetEnumerator();
        }
    }

    public class ManagementObjectSearcher
    {
        private readonly string _className;

        public ManagementObjectSearcher(string queryString)
        {
            // Only the class after FROM is read, and a SELECT list or WHERE clause is ignored, so
            // every instance comes back with all its properties, where WMI filters them.
            Match m = Regex.Match(queryString ?? string.Empty, @"FROM\s+(\w+)", RegexOptions.IgnoreCase);
            _className = m.Success ? m.Groups[1].Value : string.Empty;
        }

        public ManagementObjectCollection Get()
        {
            var items = new List<ManagementObject>();
            switch (_className.ToLowerInvariant())
            {
                case "win32_operatingsystem":
                    items.Add(OperatingSystem());
                    break;
                case "win32_processor":
                    items.AddRange(Processors());
                    break;
                case "win32_baseboard":
                    items.Add(BaseBoard());
                    break;
                case "win32_logicaldisk":
                    items.AddRange(LogicalDisks());
                    break;
            }
            return new ManagementObjectCollection(items);
        }

        private static ManagementObject OperatingSystem()
        {
            var os = new ManagementObject();
            Version v = Environment.OSVersion.Version;
            os["Caption"] = OsRelease("PRETTY_NAME");
            os["Version"] = v.ToString();
            os["Manufacturer"] = OsRelease("NAME");
            // A Linux kernel has no service packs.
            os["ServicePackMajorVersion"] = (ushort)0;
            os["ServicePackMinorVersion"] = (ushort)0;
            return os;
        }

        private static string OsRelease(string key)
        {
            try
            {
                foreach (string line in File.ReadAllLines("/etc/os-release"))
                {
                    if (line.StartsWith(key + "="))
                    {
                        return line.Substring(key.Length + 1).Trim('"');
                    }
                }
            }
            catch (Exception)
            {
            }
            return Environment.OSVersion.Platform.ToString();
        }

        private static IEnumerable<ManagementObject> Processors()
        {
            var result = new List<ManagementObject>();
            string[] lines;
            try
            {
                lines = File.ReadAllLines("/proc/cpuinfo");
            }
            catch (Exception)
            {
                lines = new string[0];
            }

            Dictionary<string, string> cpu = null;
            var cpus = new List<Dictionary<string, string>>();
            // Each processor entry of /proc/cpuinfo, one per logical CPU, becomes an object, where
            // WMI gives one Win32_Processor per socket.
            foreach (string line in lines)
            {
                int colon = line.IndexOf(':');
                if (colon < 0)
                {
                    continue;
                }
                string key = line.Substring(0, colon).Trim();
                string value = line.Substring(colon + 1).Trim();
                if (key == "processor")
                {
                    cpu = new Dictionary<string, string>();
                    cpus.Add(cpu);
                }
                if (cpu != null)
                {
                    cpu[key] = value;
                }
            }

            foreach (Dictionary<string, string> c in cpus)
            {
                var p = new ManagementObject();
                // AddressWidth, DataWidth and Architecture follow this process's pointer size, so
                // only 0 or 9 can come out, unlike WMI, which reports the processor itself.
                int bits = IntPtr.Size * 8;
                p["AddressWidth"] = (ushort)bits;
                // WMI architecture codes: 0 x86, 9 x64.
                p["Architecture"] = (ushort)(bits == 64 ? 9 : 0);
                p["Availability"] = (ushort)3;
                p["CpuStatus"] = (ushort)1;
                p["CurrentClockSpeed"] = (uint)Math.Round(ParseDouble(Get(c, "cpu MHz")));
                p["DataWidth"] = (ushort)bits;
                p["Description"] = string.Format("Family {0} Model {1} Stepping {2}", Get(c, "cpu family"), Get(c, "model"), Get(c, "stepping"));
                p["DeviceID"] = "CPU" + Get(c, "processor");
                // ExtClock, Family and L2CacheSize are strings here, where WMI gives unsigned
                // integers, and ProcessorId holds the cpuid level, not a CPUID-based identifier.
                p["ExtClock"] = string.Empty;
                p["Family"] = Get(c, "cpu family");
                p["L2CacheSize"] = Get(c, "cache size").Replace(" KB", string.Empty);
                p["Manufacturer"] = Get(c, "vendor_id");
                p["Name"] = Get(c, "model name");
                p["ProcessorId"] = Get(c, "cpuid level");
                // WMI processor type 3 is a central processor.
                p["ProcessorType"] = (ushort)3;
                p["SocketDesignation"] = "Socket " + Get(c, "physical id");
                p["StatusInfo"] = (ushort)3;
                p["Version"] = "Model " + Get(c, "model") + ", Stepping " + Get(c, "stepping");
                result.Add(p);
            }
            return result;
        }

        private static string Get(Dictionary<string, string> d, string key)
        {
            string value;
            return d.TryGetValue(key, out value) ? value : string.Empty;
        }

        private static double ParseDouble(string text)
        {
            double value;
            double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, out value);
            return value;
        }

        private static ManagementObject BaseBoard()
        {
            var mb = new ManagementObject();
            mb["Description"] = "Base Board";
            mb["HostingBoard"] = true;
            mb["Manufacturer"] = Dmi("board_vendor");
            mb["Name"] = "Base Board";
            mb["PoweredOn"] = true;
            mb["Product"] = Dmi("board_name");
            mb["SerialNumber"] = Dmi("board_serial");
            return mb;
        }

        private static string Dmi(string name)
        {
            try
            {
                return File.ReadAllText(Path.Combine("/sys/class/dmi/id", name)).Trim();
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        private static IEnumerable<ManagementObject> LogicalDisks()
        {
            var result = new List<ManagementObject>();
            foreach (DriveInfo drive in DriveInfo.GetDrives())
            {
                try
                {
                    if (!drive.IsReady || drive.TotalSize <= 0)
                    {
                        continue;
                    }
                    // Mono reports many Linux file systems as Unknown; the root file system
                    // counts as the fixed disk.
                    bool isFixed = drive.DriveType == DriveType.Fixed || drive.Name == "/";
                    var disk = new ManagementObject();
                    disk["DeviceID"] = drive.Name;
                    // WMI media type 12 is a fixed hard disk.
                    disk["MediaType"] = isFixed ? (uint)12 : (uint)0;
                    disk["Size"] = (ulong)drive.TotalSize;
                    disk["FreeSpace"] = (ulong)drive.AvailableFreeSpace;
                    result.Add(disk);
                }
                catch (Exception)
                {
                }
            }
            return result;
        }
    }
}

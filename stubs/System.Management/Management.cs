// Stand-in for the framework's System.Management (WMI), whose Mono build throws NotImplementedException.
// It holds only what Cpuid and MacIp in AppRoleV1 call, and answers from this machine:
// Win32_Processor from /proc/cpuinfo, Win32_LogicalDisk from /etc/machine-id,
// Win32_NetworkAdapterConfiguration from the network interfaces.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using System.Net.Sockets;

namespace System.Management
{
    /// <summary>
    /// Imitates the WMI classes by reading this machine's files and network interfaces:
    /// GetInstances builds objects for the processor and each non-loopback adapter, Get fills one
    /// object, and values sit in a case-insensitive PropertyDataCollection.
    /// </summary>
    public class ManagementClass
    {
        private readonly string className;

        public ManagementClass(string path)
        {
            className = path;
        }

        public ManagementObjectCollection GetInstances()
        {
            var found = new List<ManagementObject>();
            // Only these two classes give instances; any other class name gives an empty
            // collection rather than what WMI would return.
            if (className.Equals("Win32_Processor", StringComparison.OrdinalIgnoreCase))
            {
                var cpu = new ManagementObject(className);
                cpu.Get();
                found.Add(cpu);
            }
            else if (className.Equals("Win32_NetworkAdapterConfiguration", StringComparison.OrdinalIgnoreCase))
            {
                foreach (NetworkInterface nic in NetworkInterface.GetAllNetworkInterfaces())
                {
                    if (nic.NetworkInterfaceType == NetworkInterfaceType.Loopback)
                        continue;
                    var adapter = new ManagementObject(className);
                    bool ipEnabled = nic.OperationalStatus == OperationalStatus.Up
                        && nic.GetIPProperties().UnicastAddresses.Any(a => a.Address.AddressFamily == AddressFamily.InterNetwork);
                    adapter.Properties.Set("IPEnabled", ipEnabled);
                    adapter.Properties.Set("MacAddress", string.Join(":", nic.GetPhysicalAddress().GetAddressBytes().Select(b => b.ToString("X2"))));
                    found.Add(adapter);
                }
            }
            return new ManagementObjectCollection(found);
        }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        private readonly List<ManagementObject> items;

        internal ManagementObjectCollection(List<ManagementObject> items)
        {
            this.items = items;
        }

        public IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }
    }

    public class ManagementObject
    {
        // The class name, before any ".key=value" part of the path.
        private readonly string className;

        public ManagementObject(string path)
        {
            // Any key after the first dot is dropped, so Win32_LogicalDisk gives the same
            // machine-id serial whichever drive the path names, unlike WMI, which reads the named
            // volume.
            className = path.Split('.')[0];
            Properties = new PropertyDataCollection();
        }

        public PropertyDataCollection Properties { get; }

        public object this[string propertyName]
        {
            get { return GetPropertyValue(propertyName); }
        }

        public object GetPropertyValue(string propertyName)
        {
            return Properties[propertyName].Value;
        }

        // Reads this machine's values for the classes that Cpuid reads one object of.
        public void Get()
        {
            if (className.Equals("Win32_Processor", StringComparison.OrdinalIgnoreCase))
                Properties.Set("ProcessorId", ProcessorId());
            else if (className.Equals("Win32_LogicalDisk", StringComparison.OrdinalIgnoreCase))
                Properties.Set("VolumeSerialNumber", File.ReadAllText("/etc/machine-id").Trim().Substring(0, 8).ToUpperInvariant());
        }

        // The CPUID feature bits (EDX) in /proc/cpuinfo's flag names, bit 0 first.
        private static readonly string[] FeatureFlags =
        {
            "fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", null, "sep", "mtrr", "pge", "mca", "cmov",
            "pat", "pse36", "pn", "clflush", null, "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe"
        };

        // As WMI builds it: the feature bits, then the processor signature (family, model, stepping), 8 hex digits each.
        private static string ProcessorId()
        {
            var info = new Dictionary<string, string>();
            foreach (string line in File.ReadLines("/proc/cpuinfo").TakeWhile(l => l.Trim().Length > 0))
            {
                int colon = line.IndexOf(':');
                if (colon > 0)
                    info[line.Substring(0, colon).Trim()] = line.Substring(colon + 1).Trim();
            }
            string value;
            var flags = new HashSet<string>((info.TryGetValue("flags", out value) ? value : "").Split(' '));
            uint features = 0;
            for (int bit = 0; bit < FeatureFlags.Length; bit++)
                if (FeatureFlags[bit] != null && flags.Contains(FeatureFlags[bit]))
                    features |= 1u << bit;
            uint family = Number(info, "cpu family"), model = Number(info, "model"), stepping = Number(info, "stepping");
            uint baseFamily = Math.Min(family, 15u);
            uint signature = (stepping & 0xF) | ((model & 0xF) << 4) | (baseFamily << 8) | ((model >> 4) << 16) | ((family - baseFamily) << 20);
            return features.ToString("X8") + signature.ToString("X8");
        }

        private static uint Number(Dictionary<string, string> info, string name)
        {
            string value;
            uint number;
            return info.TryGetValue(name, out value) && uint.TryParse(value, out number) ? number : 0;
        }
    }

    public class PropertyDataCollection
    {
        private readonly Dictionary<string, PropertyData> properties = new Dictionary<string, PropertyData>(StringComparer.OrdinalIgnoreCase);

        public PropertyData this[string propertyName]
        {
            // An unknown property name throws KeyNotFoundException here, where WMI throws
            // ManagementException.
            get { return properties[propertyName]; }
        }

        internal void Set(string name, object value)
        {
            properties[name] = new PropertyData { Value = value };
        }
    }

    public class PropertyData
    {
        public object Value { get; internal set; }
    }
}

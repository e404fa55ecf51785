// Stand-in for WMI (System.Management), which Mono does not implement: only what pod.cs calls.
// Win32_Processor's ProcessorId is made from this machine's /proc/cpuinfo the way Windows makes
// it from CPUID: the feature flags of EDX, then the family, model and stepping signature.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace System.Management
{
    /// <summary>
    /// Only the class name Win32_Processor gives an instance here: one object whose only property
    /// is ProcessorId. Any other name gives an empty collection, unlike WMI, which enumerates the
    /// instances of whatever class it names.
    /// </summary>
    public class ManagementClass
    {
        readonly string path;

        public ManagementClass(string path) { this.path = path; }

        public ManagementObjectCollection GetInstances()
        {
            var list = new List<ManagementObject>();
            if (path == "Win32_Processor")
                list.Add(new ManagementObject(new Dictionary<string, object> { { "ProcessorId", ProcessorId(File.ReadAllText("/proc/cpuinfo")) } }));
            return new ManagementObjectCollection(list);
        }

        // CPUID leaf 1 EDX feature bits, lowest first, as Linux names them ("" for reserved bits).
        static readonly string[] EdxFlags = { "fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "", "sep", "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe" };

        public static string ProcessorId(string cpuinfo)
        {
            var fields = new Dictionary<string, string>();
            foreach (string line in cpuinfo.Split('\n'))
            {
                int colon = line.IndexOf(':');
                if (line.Trim() == "") break;
                if (colon > 0) fields[line.Substring(0, colon).Trim()] = line.Substring(colon + 1).Trim();
            }
            Func<string, uint> number = name => fields.ContainsKey(name) ? Convert.ToUInt32(fields[name], fields[name].StartsWith("0x") ? 16 : 10) : 0;
            var flags = new HashSet<string>((fields.ContainsKey("flags") ? fields["flags"] : fields.ContainsKey("Features") ? fields["Features"] : "").Split(' '));
            uint edx = 0;
            for (int i = 0; i < 32; i++) if (EdxFlags[i] != "" && flags.Contains(EdxFlags[i])) edx |= 1u << i;
            uint family = number("cpu family"), model = number("model"), stepping = number("stepping");
            if (!fields.ContainsKey("cpu family")) { family = number("CPU implementer"); model = number("CPU part"); stepping = number("CPU revision"); }
            uint eax = (stepping & 0xF) | (model & 0xF) << 4 | (Math.Min(family, 15u) & 0xF) << 8 | (model >> 4 & 0xF) << 16 | (family > 15 ? family - 15 : 0) << 20;
            return edx.ToString("X8") + eax.ToString("X8");
        }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        readonly List<ManagementObject> items;
        internal ManagementObjectCollection(List<ManagementObject> items) { this.items = items; }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class ManagementObject
    {
        public PropertyDataCollection Properties { get; }
        internal ManagementObject(Dictionary<string, object> values) { Properties = new PropertyDataCollection(values); }
    }

    public class PropertyDataCollection
    {
        readonly Dictionary<string, object> values;
        internal PropertyDataCollection(Dictionary<string, object> values) { this.values = values; }
        /// <summary>
        /// A property name that is not held throws KeyNotFoundException in this stub, where WMI
        /// throws ManagementException.
        /// </summary>
        public PropertyData this[string name] { get { return new PropertyData(values[name]); } }
    }

    public class PropertyData
    {
        public object Value { get; }
        internal PropertyData(object value) { Value = value; }
    }
}

// Stand-in for WMI (System.Management) under Mono, where ManagementClass and
// ManagementObjectSearcher throw NotImplementedException. Only the members the parts call are
// here, in the same namespace, so their code builds on it unchanged. Each WMI class is answered
// from the machine's own identifiers (Linux sysfs, /proc/cpuinfo, /etc/os-release); a class not
// listed in Classes throws NotSupportedException. No service to start: it is a plain assembly.
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace System.Management {
    public class ManagementBaseObject {
        private readonly Dictionary<string, object> propriedades;

        internal ManagementBaseObject(Dictionary<string, object> propriedades) {
            this.propriedades = new Dictionary<string, object>(propriedades, StringComparer.OrdinalIgnoreCase);
        }

        // Like WMI: an unknown property name throws, a known one may hold null.
        public object this[string propertyName] => propriedades[propertyName];

        public object GetPropertyValue(string propertyName) => this[propertyName];
    }

    public class ManagementObject : ManagementBaseObject {
        internal ManagementObject(Dictionary<string, object> propriedades) : base(propriedades) { }
    }

    public class ManagementObjectCollection : IEnumerable {
        private readonly List<ManagementObject> objetos;

        internal ManagementObjectCollection(string wmiClass) {
            Func<IEnumerable<Dictionary<string, object>>> instancias;
            if (!Classes.TryGetValue(wmiClass, out instancias))
                throw new NotSupportedException("WMI class " + wmiClass + " is not answered by the WMI stand-in.");
            objetos = instancias().Select(p => new ManagementObject(p)).ToList();
        }

        public IEnumerator GetEnumerator() => objetos.GetEnumerator();

        private static readonly Dictionary<string, Func<IEnumerable<Dictionary<string, object>>>> Classes =
            new Dictionary<string, Func<IEnumerable<Dictionary<string, object>>>>(StringComparer.OrdinalIgnoreCase) {
                { "Win32_PhysicalMedia", DiscosFisicos },
                { "Win32_Processor", Processadores },
                { "Win32_ComputerSystem", () => new[] { new Dictionary<string, object> {
                    { "Manufacturer", Ler("/sys/class/dmi/id/sys_vendor") },
                    { "Model", Ler("/sys/class/dmi/id/product_name") } } } },
                { "Win32_OperatingSystem", () => new[] { new Dictionary<string, object> {
                    { "Caption", LerOsRelease("PRETTY_NAME") } } } },
            };

        // One instance per block device backed by hardware (loop and zram devices have no
        // "device" link); the serial is what the kernel reports, null when it reports none.
        private static IEnumerable<Dictionary<string, object>> DiscosFisicos() {
            if (!Directory.Exists("/sys/block")) yield break;
            foreach (string disco in Directory.GetDirectories("/sys/block").OrderBy(d => d, StringComparer.Ordinal)) {
                if (!Directory.Exists(Path.Combine(disco, "device"))) continue;
                yield return new Dictionary<string, object> {
                    { "SerialNumber", Ler(Path.Combine(disco, "device", "serial")) ?? Ler(Path.Combine(disco, "serial")) }
                };
            }
        }

        // Flags of CPUID leaf 1 EDX, bit by bit, as /proc/cpuinfo names them (null: reserved bit).
        private static readonly string[] FlagsEdx = {
            "fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", null, "sep", "mtrr", "pge", "mca", "cmov",
            "pat", "pse36", "pn", "clflush", null, "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe" };

        // WMI's ProcessorId is CPUID leaf 1 EDX then EAX in hex; both are rebuilt from the first
        // processor of /proc/cpuinfo. Null where cpuinfo has no x86 family/model/stepping.
        private static IEnumerable<Dictionary<string, object>> Processadores() {
            string texto = Ler("/proc/cpuinfo") ?? "";
            var campos = new Dictionary<string, string>();
            foreach (string linha in texto.Split('\n')) {
                if (linha.Trim() == "" && campos.Count > 0) break;
                int i = linha.IndexOf(':');
                if (i > 0 && !campos.ContainsKey(linha.Substring(0, i).Trim()))
                    campos[linha.Substring(0, i).Trim()] = linha.Substring(i + 1).Trim();
            }
            string id = null;
            if (campos.TryGetValue("cpu family", out string f) && int.TryParse(f, out int familia)
                && campos.TryGetValue("model", out string m) && int.TryParse(m, out int modelo)
                && campos.TryGetValue("stepping", out string s) && int.TryParse(s, out int stepping)) {
                uint eax = (uint)(stepping & 0xF) | (uint)(modelo & 0xF) << 4 | (uint)(Math.Min(familia, 15) & 0xF) << 8
                    | (uint)((modelo >> 4) & 0xF) << 16 | (uint)(Math.Max(familia - 15, 0) & 0xFF) << 20;
                var presentes = new HashSet<string>(campos.TryGetValue("flags", out string flags) ? flags.Split(' ') : new string[0]);
                uint edx = 0;
                for (int bit = 0; bit < 32; bit++)
                    if (FlagsEdx[bit] != null && presentes.Contains(FlagsEdx[bit])) edx |= 1u << bit;
                id = edx.ToString("X8") + eax.ToString("X8");
            }
            yield return new Dictionary<string, object> { { "ProcessorId", id } };
        }

        private static string LerOsRelease(string chave) {
            foreach (string linha in (Ler("/etc/os-release") ?? "").Split('\n'))
                if (linha.StartsWith(chave + "="))
                    return linha.Substring(chave.Length + 1).Trim('"');
            return null;
        }

        // A file's text without its trailing newline; null when it is absent, unreadable or empty.
        private static string Ler(string caminho) {
            try {
                string texto = File.ReadAllText(caminho).TrimEnd('\n');
                return texto == "" ? null : texto;
            } catch (Exception) {
                return null;
            }
        }
    }

    public class ManagementClass {
        private readonly string wmiClass;

        // The path may carry a namespace ("\\.\root\cimv2:Win32_X"); the class follows the last ':'.
        public ManagementClass(string path) {
            wmiClass = path.Substring(path.LastIndexOf(':') + 1);
        }

        public ManagementObjectCollection GetInstances() => new ManagementObjectCollection(wmiClass);
    }

    public class ManagementObjectSearcher {
        private readonly string queryString;

        public ManagementObjectSearcher(string queryString) {
            this.queryString = queryString;
        }

        // Answers "SELECT … FROM Class" with every instance of the class (no WHERE is called).
        public ManagementObjectCollection Get() {
            Match m = Regex.Match(queryString, @"\bfrom\s+(\w+)", RegexOptions.IgnoreCase);
            if (!m.Success) throw new ArgumentException("Query without FROM: " + queryString);
            return new ManagementObjectCollection(m.Groups[1].Value);
        }
    }
}

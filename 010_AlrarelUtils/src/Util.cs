/*
 * Builds a machine identifier from hardware data read through WMI. It uses the first readable
 * SerialNumber of Win32_PhysicalMedia, or the processor's ProcessorId when that serial is empty,
 * then MD5-hashes the value into a GUID-formatted string.
 */
using System.Management;
using System.Security.Cryptography;
using System.Text;

namespace Alrarel.Utils {
    public static class Util {
        public static string GetNumeroSerialHash() {
            string wmiClass = "Win32_PhysicalMedia";
            string wmiProperty = "SerialNumber";
            string SN = identifier(wmiClass, wmiProperty).Trim();
            string ProcessorID = "";
            string CPUDiskID = "";
            if (string.IsNullOrEmpty(SN)) {
                wmiClass = "Win32_processor";
                wmiProperty = "ProcessorId";
                ProcessorID = identifier(wmiClass, wmiProperty).Trim();
                CPUDiskID = GerarGuid(ProcessorID);
            } else {
                CPUDiskID = GerarGuid(SN);
            }

            return CPUDiskID;
        }

        private static string GerarGuid(string input) {
            MD5CryptoServiceProvider gerador = new MD5CryptoServiceProvider();

            // The 16-byte MD5 digest exactly fills the byte array that the Guid constructor needs.
            // Encoding.Default makes the hashed bytes depend on the system code page.
            byte[] entrada = gerador.ComputeHash(Encoding.Default.GetBytes(input));
            System.Guid guid = new System.Guid(entrada);
            return guid.ToString();
        }

        private static string identifier(string wmiClass, string wmiProperty) {
            string result = "";
            System.Management.ManagementClass mc =
            new System.Management.ManagementClass(wmiClass);
            foreach (ManagementBaseObject mo in mc.GetInstances()) {
                if (result == "") {
                    try {
                        // A null property value throws on ToString. The empty catch skips that
                        // instance, and the first success ends the loop; if none succeed, "" is
                        // returned.
                        result = mo[wmiProperty].ToString();
                        break;
                    } catch { }
                }
            }
            return result;
        }
    }
}

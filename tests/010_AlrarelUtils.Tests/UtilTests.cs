using System;
using System.Linq;
using System.Management;
using System.Security.Cryptography;
using System.Text;
using Alrarel.Utils;
using Xunit;

public class UtilTests {
    private static string Primeiro(string wmiClass, string wmiProperty) =>
        new ManagementObjectSearcher("SELECT " + wmiProperty + " FROM " + wmiClass).Get()
            .Cast<ManagementObject>().Select(o => o.GetPropertyValue(wmiProperty))
            .FirstOrDefault(v => v != null)?.ToString().Trim() ?? "";

    [Fact]
    public void NumeroSerialHash_IsStableMd5GuidOfTheMachineSerial() {
        // The disk serial, or the processor ID where the machine reports no disk serial.
        string id = Primeiro("Win32_PhysicalMedia", "SerialNumber");
        if (id == "") id = Primeiro("Win32_Processor", "ProcessorId");
        string esperado = new Guid(MD5.Create().ComputeHash(Encoding.Default.GetBytes(id))).ToString();

        string hash = Util.GetNumeroSerialHash();

        Assert.Equal(esperado, hash);
        Assert.Equal(hash, Util.GetNumeroSerialHash());
        Assert.NotEqual(new Guid(MD5.Create().ComputeHash(new byte[0])).ToString(), hash);
    }
}

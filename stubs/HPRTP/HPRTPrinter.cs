// Stand-in for the Elgin HPRTP printer library, with only the members 021's ElginHPRTP calls.
// PortOpen opens the named port like a device ("COM3" or "COM3,BAUDRATE_19200": the part before
// the comma; it must exist: a serial port, e.g. stubs/SerialPortStandIn's pseudo-terminal, or a
// file) and every command goes to it as the bytes the printer would get. Returns 0 for success
// and a negative code for failure, as the library does.
using System;
using System.IO;
using System.Text;

namespace HPRTP.Printer
{
    public class HPRTPrinter
    {
        FileStream porta;

        public string Model { get; set; }

        public HPRTPrinter(string model) { Model = model; }

        public int PortOpen(string portSetting)
        {
            PortClose();
            try
            {
                porta = new FileStream(portSetting.Split(',')[0], FileMode.Open, FileAccess.Write, FileShare.ReadWrite);
                return 0;
            }
            catch (Exception) { return -1; }
        }

        public int PortClose()
        {
            if (porta == null) return -1;
            porta.Dispose();
            porta = null;
            return 0;
        }

        public int DirectIO(byte[] writeData, byte[] readData, int readLength, int timeout)
        {
            return Enviar(writeData);
        }

        public int Initialize() { return Enviar(new byte[] { 27, 64 }); }

        public int SetTextLineSpacing(int spacing) { return Enviar(new byte[] { 27, 51, (byte)spacing }); }

        public int DefineNVImage(string fileName, int keyCode1, int keyCode2)
        {
            if (!File.Exists(fileName)) return -1;
            return porta == null ? -1 : 0;
        }

        public int PrintNVImage(int keyCode1, int keyCode2)
        {
            return Enviar(new byte[] { 29, 40, 76, 6, 0, 48, 69, (byte)keyCode1, (byte)keyCode2, 1, 1 });
        }

        int Enviar(byte[] dados)
        {
            if (porta == null) return -1;
            try
            {
                porta.Write(dados, 0, dados.Length);
                porta.Flush();
                return 0;
            }
            catch (IOException) { return -1; }
        }
    }
}

namespace HPRTP
{
    /// <summary>The same printer under the name the program's shared instance uses.</summary>
    public class HPRTPrinter : HPRTP.Printer.HPRTPrinter
    {
        public HPRTPrinter(string model) : base(model) { }
    }
}

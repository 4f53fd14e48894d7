using System;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;

namespace Mireria.PrintManager.Util
{
    /// <summary>
    /// Sends raw bytes (ESC/POS commands) to a printer, bypassing the driver. On Windows this is
    /// winspool's raw job; here the bytes go to the CUPS queue of that name through "lp -o raw", or
    /// are appended to the file when the name is a file path.
    /// </summary>
    public class RawPrinterHelper
    {
        public static bool SendBytesToPrinter(string szPrinterName, IntPtr pBytes, Int32 dwCount)
        {
            byte[] bytes = new byte[dwCount];
            Marshal.Copy(pBytes, bytes, 0, dwCount);
            return SendBytesToPrinter(szPrinterName, bytes);
        }

        public static bool SendBytesToPrinter(string szPrinterName, byte[] bytes)
        {
            try
            {
                if (Path.IsPathRooted(szPrinterName))
                {
                    using (FileStream arquivo = new FileStream(szPrinterName, FileMode.Append, FileAccess.Write))
                        arquivo.Write(bytes, 0, bytes.Length);
                    return true;
                }
                ProcessStartInfo info = new ProcessStartInfo("lp", "-s -o raw -d \"" + szPrinterName + "\"")
                {
                    UseShellExecute = false,
                    RedirectStandardInput = true,
                    RedirectStandardError = true
                };
                using (Process lp = Process.Start(info))
                {
                    lp.StandardInput.BaseStream.Write(bytes, 0, bytes.Length);
                    lp.StandardInput.Close();
                    lp.WaitForExit();
                    return lp.ExitCode == 0;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
                return false;
            }
        }

        public static byte[] intTobyte(int[] data)
        {
            return Array.ConvertAll(data, b => (byte)b);
        }
    }
}

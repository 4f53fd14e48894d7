// Console start of the SEFAZ stand-in: Sefaz.exe [port=8116]. Point 016 at it with the setting
// SefazUrlBase = http://127.0.0.1:<port>.
using System;
using System.Threading;

namespace Sefaz
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            var servidor = new SefazServer(args.Length > 0 ? int.Parse(args[0]) : 8116);
            servidor.Start();
            Console.WriteLine("SEFAZ (NF-e/NFC-e 4.00 e 3.10) em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

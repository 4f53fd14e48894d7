// Console start of the push-notification stand-in: OneSignal.exe [port=8162]. Point the setting
// OneSignal_UrlApi at the address it prints; POST notifications to it to send them.
using System;
using System.Threading;

namespace OneSignal
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8162;
            var servidor = new ServidorOneSignal(porta);
            servidor.Start();
            Console.WriteLine("notifications em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

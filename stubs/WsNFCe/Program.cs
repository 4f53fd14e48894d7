// Console start of the NFC-e time service stand-in: WsNFCe.exe [port].
using System;
using System.Threading;

namespace WsNFCe
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            var servidor = new ServidorWsNFCe(args.Length > 0 ? int.Parse(args[0]) : 8142);
            servidor.Start();
            Console.WriteLine("wsnfce em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

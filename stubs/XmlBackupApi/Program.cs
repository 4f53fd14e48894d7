// Console start of the XML backup service stand-in: XmlBackupApi.exe [port] [blob endpoint].
// Without a blob endpoint it starts Azurite from node_modules beside the project (npm install there first).
using System;
using System.Threading;

namespace XmlBackupApi
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8096;
            Azurite azurite = args.Length > 1 ? null : Azurite.Iniciar();
            var servidor = new ServidorXmlBackup(porta, args.Length > 1 ? args[1] : azurite.BlobEndpoint);
            servidor.Start();
            Console.WriteLine("api/TokenGenerator e api/XMLBackup/DownloadXML em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

// Console start of the remote-configuration service stand-in:
// RemoteConfigApi.exe [HTTP port=8096] [wss port=8097] [user:password ...] (the users that Login accepts).
using System;
using System.Threading;

namespace RemoteConfigApi
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8096;
            var servidor = new ServidorRemoteConfig(porta, args.Length > 1 ? int.Parse(args[1]) : 8097);
            for (int i = 2; i < args.Length; i++)
            {
                string[] par = args[i].Split(new[] { ':' }, 2);
                servidor.AdicionarUsuario(par[0], par.Length > 1 ? par[1] : "");
            }
            servidor.Start();
            Console.WriteLine("API em " + servidor.Url + "api/..., WebSocket em " + servidor.UrlWebSocket);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

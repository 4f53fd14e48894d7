// Plain stand-in for the remote-access program (a host that is not rebuilt here) that 033's
// Util.AcessoRemoto downloads to the desktop as "ACESSO REMOTO.exe" and starts: it opens no
// session, it only records each start (time and arguments) in acesso-remoto.log beside itself
// and on its console, then ends.
using System;
using System.IO;

namespace AcessoRemotoStandIn
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            string linha = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " acesso remoto iniciado " + string.Join(" ", args);
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "acesso-remoto.log"), linha + Environment.NewLine);
            Console.WriteLine(linha);
        }
    }
}

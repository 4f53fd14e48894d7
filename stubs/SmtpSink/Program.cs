// Console start of the SMTP sink stand-in: SmtpSink.exe [port=2525]; prints each message it takes.
using System;
using System.Threading;

namespace SmtpSink
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            var servidor = new ServidorSmtp(args.Length > 0 ? int.Parse(args[0]) : 2525);
            servidor.Recebida += m => Console.WriteLine("De " + m.De + " para " + string.Join(", ", m.Para) + "\r\n" + m.Dados);
            servidor.Start();
            Console.WriteLine("SMTP em 127.0.0.1:" + servidor.Porta);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

// Starts Azurite's blob service (the npm package azurite, stubs/XmlBackupApi/node_modules) on a free
// 127.0.0.1 port, in memory, as the blob store behind the XML backup service stand-in.
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace XmlBackupApi
{
    public class Azurite : IDisposable
    {
        // Azurite's published development account.
        public const string Conta = "devstoreaccount1";
        public const string Chave = "Eby8vdM02xNOcqFlqUwJPLlmEtlCDXJ1OUzFT50uSRZ6IFsuFq2UVErCz4I6tq/K1SZFPTOtr/KBHBeksoGMGw==";

        private Process processo;

        public string BlobEndpoint { get; private set; }

        public static Azurite Iniciar()
        {
            string main = LocalizarMain(AppDomain.CurrentDomain.BaseDirectory);
            int porta = StandInHttp.Portas.Livre();
            var a = new Azurite { BlobEndpoint = "http://127.0.0.1:" + porta + "/" + Conta };
            a.processo = Process.Start(new ProcessStartInfo("node",
                "\"" + main + "\" --blobHost 127.0.0.1 --blobPort " + porta + " --inMemoryPersistence --silent --disableTelemetry")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            });
            a.processo.OutputDataReceived += (s, e) => { };
            a.processo.ErrorDataReceived += (s, e) => { if (e.Data != null) Console.Error.WriteLine("azurite: " + e.Data); };
            a.processo.BeginOutputReadLine();
            a.processo.BeginErrorReadLine();
            for (int i = 0; i < 200; i++)
            {
                if (a.processo.HasExited)
                    throw new InvalidOperationException("Azurite terminou ao iniciar (código " + a.processo.ExitCode + ").");
                try
                {
                    using (var c = new TcpClient()) { c.Connect(IPAddress.Loopback, porta); return a; }
                }
                catch (SocketException) { Thread.Sleep(100); }
            }
            a.Dispose();
            throw new TimeoutException("Azurite não respondeu na porta " + porta + ".");
        }

        private static string LocalizarMain(string pasta)
        {
            for (var d = new DirectoryInfo(pasta); d != null; d = d.Parent)
            {
                foreach (string rel in new[] { "node_modules", Path.Combine("stubs", "XmlBackupApi", "node_modules") })
                {
                    string main = Path.Combine(d.FullName, rel, "azurite", "dist", "src", "blob", "main.js");
                    if (File.Exists(main))
                        return main;
                }
            }
            throw new FileNotFoundException("Azurite não instalado: rode npm ci em stubs/XmlBackupApi.");
        }

        public void Dispose()
        {
            try
            {
                if (!processo.HasExited)
                {
                    processo.Kill();
                    processo.WaitForExit(5000);
                }
            }
            catch (InvalidOperationException) { }
            processo.Dispose();
        }
    }
}

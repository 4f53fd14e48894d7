// Stand-in for an SMTP server (the company's mail server that 028's Mail.EnviarEmail sends to):
// a sink on 127.0.0.1 that takes every message (EHLO/HELO, MAIL FROM, RCPT TO, DATA, RSET, NOOP,
// QUIT; no AUTH, no TLS) and keeps it in memory, sender, recipients and the raw text as sent.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SmtpSink
{
    public class MensagemSmtp
    {
        public string De { get; set; }
        public List<string> Para { get; } = new List<string>();
        /// <summary>The message as sent after DATA (headers and body), dot-stuffing removed.</summary>
        public string Dados { get; set; }
    }

    public class ServidorSmtp : IDisposable
    {
        private readonly TcpListener listener;
        private readonly List<MensagemSmtp> mensagens = new List<MensagemSmtp>();

        public ServidorSmtp(int porta)
        {
            listener = new TcpListener(IPAddress.Loopback, porta);
        }

        public int Porta => ((IPEndPoint)listener.LocalEndpoint).Port;

        public event Action<MensagemSmtp> Recebida;

        public List<MensagemSmtp> Mensagens
        {
            get { lock (mensagens) return new List<MensagemSmtp>(mensagens); }
        }

        public void Start()
        {
            listener.Start();
            new Thread(Aceitar) { IsBackground = true }.Start();
        }

        public void Dispose() => listener.Stop();

        private void Aceitar()
        {
            try
            {
                while (true)
                {
                    var cliente = listener.AcceptTcpClient();
                    new Thread(() => Atender(cliente)) { IsBackground = true }.Start();
                }
            }
            catch (SocketException) { }
            catch (ObjectDisposedException) { }
        }

        private void Atender(TcpClient cliente)
        {
            using (cliente)
            using (var stream = cliente.GetStream())
            {
                var leitor = new StreamReader(stream, Encoding.UTF8);
                var escritor = new StreamWriter(stream, new UTF8Encoding(false)) { NewLine = "\r\n", AutoFlush = true };
                escritor.WriteLine("220 127.0.0.1 SmtpSink");
                var atual = new MensagemSmtp();
                try
                {
                    string linha;
                    while ((linha = leitor.ReadLine()) != null)
                    {
                        string comando = linha.Length >= 4 ? linha.Substring(0, 4).ToUpperInvariant() : linha.ToUpperInvariant();
                        switch (comando)
                        {
                            case "EHLO":
                            case "HELO":
                                escritor.WriteLine("250 127.0.0.1");
                                break;
                            case "MAIL":
                                atual = new MensagemSmtp { De = Endereco(linha) };
                                escritor.WriteLine("250 OK");
                                break;
                            case "RCPT":
                                atual.Para.Add(Endereco(linha));
                                escritor.WriteLine("250 OK");
                                break;
                            case "DATA":
                                if (atual.De == null || atual.Para.Count == 0)
                                {
                                    escritor.WriteLine("503 Bad sequence of commands");
                                    break;
                                }
                                escritor.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                                var dados = new StringBuilder();
                                while ((linha = leitor.ReadLine()) != null && linha != ".")
                                    dados.Append(linha.StartsWith(".") ? linha.Substring(1) : linha).Append("\r\n");
                                atual.Dados = dados.ToString();
                                lock (mensagens) mensagens.Add(atual);
                                Recebida?.Invoke(atual);
                                atual = new MensagemSmtp();
                                escritor.WriteLine("250 OK");
                                break;
                            case "RSET":
                                atual = new MensagemSmtp();
                                escritor.WriteLine("250 OK");
                                break;
                            case "NOOP":
                                escritor.WriteLine("250 OK");
                                break;
                            case "QUIT":
                                escritor.WriteLine("221 Bye");
                                return;
                            default:
                                escritor.WriteLine("502 Command not implemented");
                                break;
                        }
                    }
                }
                catch (IOException) { }
            }
        }

        /// <summary>The address between angle brackets of "MAIL FROM:&lt;a&gt; ..." / "RCPT TO:&lt;a&gt; ...".</summary>
        private static string Endereco(string linha)
        {
            int inicio = linha.IndexOf('<'), fim = linha.IndexOf('>', inicio + 1);
            return inicio >= 0 && fim > inicio ? linha.Substring(inicio + 1, fim - inicio - 1) : linha.Substring(linha.IndexOf(':') + 1).Trim();
        }
    }
}

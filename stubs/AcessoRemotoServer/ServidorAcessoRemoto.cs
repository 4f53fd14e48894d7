// Stand-in for the download server of the remote-access program (downloads/remoto.exe) that 033's
// Util.AcessoRemoto fetches through Microsoft.XMLHTTP. It serves, on 127.0.0.1, the bytes of the
// program file it is given (by default AcessoRemotoStandIn.exe beside it, the plain stand-in for
// the program) with an ETag: 304 when If-None-Match names it, 404 for any other path.
// The program fetches it over HTTPS only: the port given is a TLS front with the self-signed
// certificate certificado.pfx (CN=127.0.0.1, shared with stubs/RemoteConfigApi), which passes each
// connection on to the HTTP listener on a port of its own.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Authentication;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Threading;
using System.Threading.Tasks;
using StandInHttp;

namespace AcessoRemotoServer
{
    public class ServidorAcessoRemoto : ServidorHttp
    {
        private const string Caminho = "/downloads/remoto.exe";

        private readonly string arquivo;
        private readonly int portaHttp;
        private readonly TcpListener tls;

        public ServidorAcessoRemoto(int porta, string arquivo = null) : this(porta, Portas.Livre(), arquivo)
        {
        }

        private ServidorAcessoRemoto(int porta, int portaHttp, string arquivo) : base(portaHttp)
        {
            this.arquivo = arquivo ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AcessoRemotoStandIn.exe");
            this.portaHttp = portaHttp;
            tls = new TcpListener(IPAddress.Loopback, porta);
            Url = "https://127.0.0.1:" + porta + Caminho;
        }

        /// <summary>The certificate the TLS front shows (a client that is to trust it compares with it).</summary>
        public static X509Certificate2 Certificado { get; } =
            new X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "certificado.pfx"), "");

        public override void Start()
        {
            base.Start();
            tls.Start();
            new Thread(AtenderTls) { IsBackground = true }.Start();
        }

        public override void Dispose()
        {
            tls.Stop();
            base.Dispose();
        }

        private void AtenderTls()
        {
            while (true)
            {
                TcpClient cliente;
                try { cliente = tls.AcceptTcpClient(); }
                catch (Exception) { return; }
                new Thread(() => Encaminhar(cliente)) { IsBackground = true }.Start();
            }
        }

        /// <summary>One TLS connection, passed on both ways to the HTTP listener until either side closes.</summary>
        private void Encaminhar(TcpClient cliente)
        {
            try
            {
                using (cliente)
                using (var interno = new TcpClient("127.0.0.1", portaHttp))
                using (var seguro = new SslStream(cliente.GetStream()))
                {
                    seguro.AuthenticateAsServer(Certificado, false, SslProtocols.Tls12, false);
                    NetworkStream http = interno.GetStream();
                    Task.Run(() => { try { seguro.CopyTo(http); } catch (Exception) { } });
                    http.CopyTo(seguro);
                }
            }
            catch (Exception) { }
        }

        /// <summary>The program's address, for the setting AcessoRemoto_UrlDownload.</summary>
        public string Url { get; private set; }

        /// <summary>How many times the program was sent.</summary>
        public int Downloads { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            if (ctx.Request.HttpMethod != "GET" || ctx.Request.Url.AbsolutePath != Caminho)
            {
                Escrever(ctx, 404, null);
                return;
            }
            byte[] programa = File.ReadAllBytes(arquivo);
            string etag;
            using (var sha = SHA1.Create())
                etag = "\"" + string.Concat(sha.ComputeHash(programa).Select(b => b.ToString("x2"))) + "\"";
            ctx.Response.Headers["ETag"] = etag;
            if (ctx.Request.Headers["If-None-Match"] == etag)
            {
                Escrever(ctx, 304, null);
                return;
            }
            lock (trava) Downloads++;
            ctx.Response.StatusCode = 200;
            ctx.Response.ContentType = "application/octet-stream";
            ctx.Response.ContentLength64 = programa.Length;
            ctx.Response.OutputStream.Write(programa, 0, programa.Length);
            ctx.Response.Close();
        }
    }
}

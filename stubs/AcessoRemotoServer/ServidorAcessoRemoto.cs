// Stand-in for the download server of the remote-access program (downloads/remoto.exe) that 033's
// Util.AcessoRemoto fetches through Microsoft.XMLHTTP. It serves, on 127.0.0.1, the bytes of the
// program file it is given (by default AcessoRemotoStandIn.exe beside it, the plain stand-in for
// the program) with an ETag: 304 when If-None-Match names it, 404 for any other path.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using StandInHttp;

namespace AcessoRemotoServer
{
    public class ServidorAcessoRemoto : ServidorHttp
    {
        private const string Caminho = "/downloads/remoto.exe";

        private readonly string arquivo;

        public ServidorAcessoRemoto(int porta, string arquivo = null) : base(porta)
        {
            this.arquivo = arquivo ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AcessoRemotoStandIn.exe");
            Url = "http://127.0.0.1:" + porta + Caminho;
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

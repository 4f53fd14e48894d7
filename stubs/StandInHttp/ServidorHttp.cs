// Shared HTTP plumbing of the stand-ins: an HttpListener on http://127.0.0.1:<port>/, its accept
// loop on a background thread, the request body and the answer (JSON, text or a SOAP 1.1
// envelope). Each stand-in extends it with its own routing in Responder.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace StandInHttp
{
    public abstract class ServidorHttp : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        protected readonly object trava = new object();

        protected ServidorHttp(int porta)
        {
            listener.Prefixes.Add("http://127.0.0.1:" + porta + "/");
        }

        public virtual void Start()
        {
            listener.Start();
            new Thread(Atender) { IsBackground = true }.Start();
        }

        public virtual void Dispose()
        {
            listener.Close();
        }

        private void Atender()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); }
                catch (Exception) { return; }
                try { Responder(ctx); }
                catch (Exception)
                {
                    try { Escrever(ctx, 500, null); }
                    catch (Exception) { }
                }
            }
        }

        /// <summary>Answers one request (an exception answers 500).</summary>
        protected abstract void Responder(HttpListenerContext ctx);

        protected static string LerCorpo(HttpListenerRequest req)
        {
            using (var leitor = new StreamReader(req.InputStream, Encoding.UTF8))
                return leitor.ReadToEnd();
        }

        /// <summary>Sends the status and, unless corpo is null, the body; then ends the answer.</summary>
        protected static void Escrever(HttpListenerContext ctx, int status, string corpo, string tipo = "application/json; charset=utf-8")
        {
            ctx.Response.StatusCode = status;
            if (corpo != null)
            {
                byte[] bytes = Encoding.UTF8.GetBytes(corpo);
                ctx.Response.ContentType = tipo;
                ctx.Response.ContentLength64 = bytes.Length;
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            }
            ctx.Response.Close();
        }

        protected static void Escrever(HttpListenerContext ctx, int status, JToken corpo)
        {
            Escrever(ctx, status, corpo?.ToString(Formatting.None));
        }

        private static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";

        /// <summary>
        /// A SOAP 1.1 answer: the first element of the request body named one of operacoes goes to
        /// responder, and the element it gives back is sent in a SOAP envelope; a body without such
        /// an operation, or an exception, is sent as a SOAP fault (500).
        /// </summary>
        protected static void ResponderSoap(HttpListenerContext ctx, Func<XElement, XElement> responder, params string[] operacoes)
        {
            XElement corpo;
            int status = 200;
            try
            {
                XElement operacao = XDocument.Parse(LerCorpo(ctx.Request)).Descendants()
                    .FirstOrDefault(e => operacoes.Contains(e.Name.LocalName));
                if (operacao == null) throw new InvalidOperationException("Operação não atendida.");
                corpo = responder(operacao);
            }
            catch (Exception e)
            {
                status = 500;
                corpo = new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", e.Message));
            }
            var envelope = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName),
                new XElement(Soap + "Body", corpo));
            Escrever(ctx, status, "<?xml version=\"1.0\" encoding=\"utf-8\"?>" + envelope.ToString(SaveOptions.DisableFormatting), "text/xml; charset=utf-8");
        }

        /// <summary>The fields of a query string or form body ("a=1&amp;b=x+y"), decoded.</summary>
        protected static Dictionary<string, string> LerCampos(string texto)
        {
            var campos = new Dictionary<string, string>();
            foreach (string par in texto.Split(new[] { '&' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string[] kv = par.Split(new[] { '=' }, 2);
                campos[Decodificar(kv[0])] = kv.Length > 1 ? Decodificar(kv[1]) : "";
            }
            return campos;
        }

        private static string Decodificar(string s) => Uri.UnescapeDataString(s.Replace('+', ' '));
    }
}

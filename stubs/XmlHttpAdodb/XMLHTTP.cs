// Stand-in for MSXML's XMLHTTP COM object (ProgId Microsoft.XMLHTTP), which Mono cannot create:
// CreateObject("Microsoft.XMLHTTP") makes this class (its ProgId fits). Only the members 033's
// Util.AcessoRemoto calls: Open, setRequestHeader, Send, Status and responseBody; the request is
// made for real with HttpWebRequest, synchronously (Send returns with the whole answer).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Runtime.InteropServices;
using System.Text;

namespace MSXML
{
    [ProgId("Microsoft.XMLHTTP")]
    public class XMLHTTP
    {
        private string metodo;
        private string url;
        private readonly List<KeyValuePair<string, string>> cabecalhos = new List<KeyValuePair<string, string>>();

        /// <summary>The answer's HTTP status (0 before Send).</summary>
        public int Status { get; private set; }

        /// <summary>The answer's body as sent (null before Send).</summary>
        public byte[] responseBody { get; private set; }

        /// <summary>A new request; the answer is always awaited by Send (async is not kept).</summary>
        public void Open(string method, string url, bool async)
        {
            metodo = method;
            this.url = url;
            cabecalhos.Clear();
            Status = 0;
            responseBody = null;
        }

        public void setRequestHeader(string header, string value)
        {
            if (url == null) throw new InvalidOperationException("Open must be called before setRequestHeader.");
            cabecalhos.Add(new KeyValuePair<string, string>(header, value));
        }

        public void Send()
        {
            Send(null);
        }

        /// <summary>Sends the request (body: bytes or text) and reads the whole answer; a 4xx/5xx answer is kept, a failed connection throws.</summary>
        public void Send(object body)
        {
            if (url == null) throw new InvalidOperationException("Open must be called before Send.");
            var requisicao = (HttpWebRequest)WebRequest.Create(url);
            requisicao.Method = metodo;
            foreach (var cabecalho in cabecalhos)
            {
                if (string.Equals(cabecalho.Key, "Content-Type", StringComparison.OrdinalIgnoreCase)) requisicao.ContentType = cabecalho.Value;
                else requisicao.Headers.Set(cabecalho.Key, cabecalho.Value);
            }
            if (body != null)
            {
                byte[] bytes = body as byte[] ?? Encoding.UTF8.GetBytes(body.ToString());
                using (Stream corpo = requisicao.GetRequestStream()) corpo.Write(bytes, 0, bytes.Length);
            }
            HttpWebResponse resposta;
            try { resposta = (HttpWebResponse)requisicao.GetResponse(); }
            catch (WebException e) when (e.Response != null) { resposta = (HttpWebResponse)e.Response; }
            using (resposta)
            using (var dados = new MemoryStream())
            {
                resposta.GetResponseStream().CopyTo(dados);
                Status = (int)resposta.StatusCode;
                responseBody = dados.ToArray();
            }
        }
    }
}

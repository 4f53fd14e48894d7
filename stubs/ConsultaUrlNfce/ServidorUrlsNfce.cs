// Stand-in for the NFC-e URL web service that Alrarel.ConsultaUrlNfce.Api.Consultar (029) calls:
// GET api/consultar?code=KEY gives every state's NFC-e addresses, GET api/consultar/{uf}?code=KEY
// a list with that state alone. It answers on 127.0.0.1 from a JSON data file of states
// (estados.json beside it); a request without a key gets 401, any other path 404.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace ConsultaUrlNfce
{
    public class ServidorUrlsNfce : ServidorHttp
    {
        private readonly string arquivoDados;

        public ServidorUrlsNfce(int porta, string arquivoDados = null) : base(porta)
        {
            this.arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "estados.json");
            Url = "http://127.0.0.1:" + porta + "/";
        }

        public string Url { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            string[] caminho = ctx.Request.Url.AbsolutePath.Trim('/').Split('/');
            int status = 200;
            string corpo;
            if (ctx.Request.HttpMethod != "GET" || caminho.Length < 2 || caminho.Length > 3 || caminho[0] != "api" || caminho[1] != "consultar")
            {
                status = 404;
                corpo = "{\"erro\":\"Não encontrado.\"}";
            }
            else if (string.IsNullOrEmpty(ctx.Request.QueryString["code"]))
            {
                status = 401;
                corpo = "{\"erro\":\"Chave ausente.\"}";
            }
            else
            {
                JArray estados = JArray.Parse(File.ReadAllText(arquivoDados, Encoding.UTF8));
                if (caminho.Length == 3)
                    estados = new JArray(estados.Where(e => string.Equals((string)e["uf"], caminho[2], StringComparison.OrdinalIgnoreCase)));
                corpo = estados.ToString(Formatting.None);
            }

            Escrever(ctx, status, corpo);
        }
    }
}

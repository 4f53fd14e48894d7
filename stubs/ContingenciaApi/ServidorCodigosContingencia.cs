// Stand-in for the contingency-codes API that 003's ContingenciaAutomatica reads: GET
// api/Consultar/CodigosContingencia gives the JSON list of SEFAZ answer codes ({ "Codigo", "Descricao" })
// that must not send a rejected NFC-e into automatic contingency. It answers on 127.0.0.1 from a JSON
// data file (codigos.json beside it, read on each request); any other path gets 404.
using System;
using System.IO;
using System.Net;
using StandInHttp;

namespace ContingenciaApi
{
    public class ServidorCodigosContingencia : ServidorHttp
    {
        private readonly string arquivoDados;

        public ServidorCodigosContingencia(int porta, string arquivoDados = null) : base(porta)
        {
            this.arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "codigos.json");
            Url = "http://127.0.0.1:" + porta + "/api/Consultar/CodigosContingencia";
        }

        /// <summary>The address of the list, for ContingenciaAutomatica.URL_LISTA_CODIGOS.</summary>
        public string Url { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            if (ctx.Request.HttpMethod == "GET" && ctx.Request.Url.AbsolutePath.TrimEnd('/').Equals("/api/Consultar/CodigosContingencia", StringComparison.OrdinalIgnoreCase))
                Escrever(ctx, 200, File.ReadAllText(arquivoDados));
            else
                Escrever(ctx, 404, "{\"erro\":\"Não encontrado.\"}");
        }
    }
}

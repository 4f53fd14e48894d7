// In-process stand-in for the VideoAjuda web service (what VideoAjudaHandler.Buscar posts to),
// started by the tests on a free 127.0.0.1 port. It answers POST Buscar/{codigoApp} with the
// screens registered for that app code.
using System.Collections.Generic;
using System.Net;
using Alrarel.VideoAjuda.API.Models;
using Newtonsoft.Json;
using StandInHttp;

namespace Alrarel.BarraDeTitulo.Tests
{
    public sealed class VideoAjudaWsStandIn : ServidorHttp
    {
        public Dictionary<int, List<DadosWSRetorno>> Telas { get; } = new Dictionary<int, List<DadosWSRetorno>>();
        public string Url { get; }

        public VideoAjudaWsStandIn() : this(Portas.Livre()) { }

        private VideoAjudaWsStandIn(int porta) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/api/";
            Start();
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            string[] partes = ctx.Request.Url.AbsolutePath.TrimEnd('/').Split('/');
            Telas.TryGetValue(int.Parse(partes[partes.Length - 1]), out List<DadosWSRetorno> dados);
            Escrever(ctx, 200, JsonConvert.SerializeObject(new RetornoWSBusca { Dados = dados ?? new List<DadosWSRetorno>() }));
        }
    }
}

using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using GalbeVan;
using Microsoft.ApplicationInsights.Extensibility;
using Newtonsoft.Json.Linq;
using Xunit;

namespace GalbeVan.Tests
{
    /// <summary>
    /// In-process ingestion endpoint on 127.0.0.1: the shared client's channel is pointed at it,
    /// and every item it receives is kept for the tests to look up.
    /// </summary>
    public sealed class IngestionEndpoint : IDisposable
    {
        readonly HttpListener _listener = new HttpListener();
        readonly List<JObject> _items = new List<JObject>();

        public IngestionEndpoint()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            string prefix = "http://127.0.0.1:" + port + "/";
            _listener.Prefixes.Add(prefix);
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
            TelemetryConfiguration.Active.TelemetryChannel.EndpointAddress = prefix + "v2/track";
        }

        void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); } catch { return; }
                Stream body = ctx.Request.InputStream;
                if ((ctx.Request.Headers["Content-Encoding"] ?? "").Contains("gzip"))
                    body = new GZipStream(body, CompressionMode.Decompress);
                string text = new StreamReader(body).ReadToEnd();
                var lines = text.Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
                lock (_items)
                {
                    foreach (var line in lines)
                        _items.Add(JObject.Parse(line));
                    Monitor.PulseAll(_items);
                }
                byte[] answer = System.Text.Encoding.UTF8.GetBytes(
                    "{\"itemsReceived\":" + lines.Length + ",\"itemsAccepted\":" + lines.Length + ",\"errors\":[]}");
                ctx.Response.ContentType = "application/json";
                ctx.Response.OutputStream.Write(answer, 0, answer.Length);
                ctx.Response.Close();
            }
        }

        /// <summary>Waits up to the given seconds for items that match; returns what arrived.</summary>
        public List<JObject> WaitFor(Func<JObject, bool> match, int count = 1, int seconds = 30)
        {
            DateTime until = DateTime.UtcNow.AddSeconds(seconds);
            lock (_items)
            {
                while (true)
                {
                    var found = _items.Where(match).ToList();
                    var left = until - DateTime.UtcNow;
                    if (found.Count >= count || left <= TimeSpan.Zero)
                        return found;
                    Monitor.Wait(_items, left);
                }
            }
        }

        public void Dispose() => _listener.Close();
    }

    public class InsightsTests : IClassFixture<IngestionEndpoint>
    {
        const string Chave = "11111111-2222-3333-4444-555555555555";
        readonly IngestionEndpoint _endpoint;

        public InsightsTests(IngestionEndpoint endpoint) => _endpoint = endpoint;

        static string Base(JObject item) => (string)item["data"]["baseType"];
        static string Name(JObject item) => (string)item["data"]["baseData"]["name"];

        static void AssertContext(JObject item, string versao, string sessao)
        {
            var tags = (JObject)item["tags"];
            Assert.Equal(Chave, (string)item["iKey"]);
            Assert.Equal(Environment.UserName, (string)tags["ai.user.id"]);
            Assert.Equal(versao, (string)tags["ai.application.ver"]);
            Assert.Equal(sessao, (string)tags["ai.session.id"]);
            Assert.False(string.IsNullOrEmpty((string)tags["ai.device.oemName"]));
            Assert.False(string.IsNullOrEmpty((string)tags["ai.device.model"]));
            Assert.EndsWith(Environment.Is64BitOperatingSystem ? " 64bits" : " 32bits", (string)tags["ai.device.osVersion"]);
        }

        [Fact]
        public void RegistrarEvento_SendsEventAndMetricsWithContext()
        {
            Insights.RegistrarEvento(new InsightsModel
            {
                ChaveInstrumentacao = Chave,
                AppVersion = "1.2.3",
                Categoria = "EventosDeEnvioNFCe",
                Subcategoria = "Sub",
                NomeEvento = "EnvioNFCeSucesso-teste",
                MensagemCapturada = "mensagem",
                CNPJ = "12345678000199",
                IDsessao = "sessao-evento",
                PropriedadesAdicionais = new Dictionary<string, string> { { "UF", "SP" }, { "Categoria", "ignorada" } },
                Metricas = new Dictionary<string, double> { { "TempoDecorrido-teste", 42 } }
            });

            var evento = _endpoint.WaitFor(i => Base(i) == "EventData" && Name(i) == "EnvioNFCeSucesso-teste").Single();
            AssertContext(evento, "1.2.3", "sessao-evento");
            var props = (JObject)evento["data"]["baseData"]["properties"];
            Assert.Equal("1.2.3", (string)props["AppVersion"]);
            Assert.Equal("12345678000199", (string)props["CNPJ"]);
            Assert.Equal("EventosDeEnvioNFCe", (string)props["Categoria"]);
            Assert.Equal("Sub", (string)props["Subcategoria"]);
            Assert.Equal("mensagem", (string)props["MensagemCapturada"]);
            Assert.Equal("SP", (string)props["UF"]);

            var metrica = _endpoint.WaitFor(i => Base(i) == "MetricData"
                && (string)i["data"]["baseData"]["metrics"][0]["name"] == "TempoDecorrido-teste").Single();
            Assert.Equal(42.0, (double)metrica["data"]["baseData"]["metrics"][0]["value"]);
        }

        [Fact]
        public void RegistrarEvento_MissingRequiredFieldSendsNothing()
        {
            Insights.RegistrarEvento(new InsightsModel
            {
                ChaveInstrumentacao = Chave, AppVersion = "1.0", Categoria = "C", NomeEvento = "SemCNPJ-teste"
            });
            Insights.RegistrarEvento(new InsightsModel
            {
                ChaveInstrumentacao = Chave, AppVersion = "1.0", Categoria = "C", CNPJ = "1", NomeEvento = "ComCNPJ-teste"
            });

            Assert.Single(_endpoint.WaitFor(i => Base(i) == "EventData" && Name(i) == "ComCNPJ-teste"));
            // Each call flushes on its own thread, so a wrongly sent item may land after the other one.
            Assert.Empty(_endpoint.WaitFor(i => Base(i) == "EventData" && Name(i) == "SemCNPJ-teste", seconds: 2));
        }

        [Fact]
        public void RegistrarException_SendsExceptionWithContext()
        {
            Exception erro;
            try { throw new InvalidOperationException("falha-teste"); }
            catch (Exception ex) { erro = ex; }

            Insights.RegistrarException(new InsightsModelException
            {
                ChaveInstrumentacao = Chave,
                AppVersion = "4.5.6",
                CNPJ = "98765432000111",
                IDsessao = "sessao-excecao",
                exception = erro,
                PropriedadesAdicionais = new Dictionary<string, string> { { "UF", "RJ" } }
            });

            var item = _endpoint.WaitFor(i => Base(i) == "ExceptionData"
                && (string)i["data"]["baseData"]["exceptions"][0]["message"] == "falha-teste").Single();
            AssertContext(item, "4.5.6", "sessao-excecao");
            Assert.Equal(typeof(InvalidOperationException).FullName, (string)item["data"]["baseData"]["exceptions"][0]["typeName"]);
            var props = (JObject)item["data"]["baseData"]["properties"];
            Assert.Equal("4.5.6", (string)props["AppVersion"]);
            Assert.Equal("98765432000111", (string)props["CNPJ"]);
            Assert.Equal("RJ", (string)props["UF"]);
        }
    }
}

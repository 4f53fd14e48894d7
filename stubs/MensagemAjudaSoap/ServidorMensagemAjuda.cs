// Stand-in for the help-message SOAP web service (wsMsgAjuda.asmx, operation getMsgAjuda) that
// MensagensAjuda.Tasks (014_Alrarel) calls. It answers SOAP 1.1 on 127.0.0.1 from a JSON data
// file (mensagens.json beside it): all the messages the file holds for the asked application.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace MensagemAjudaSoap
{
    public class ServidorMensagemAjuda : ServidorHttp
    {
        private static readonly XNamespace Ns = "http://tempuri.org/";

        private readonly string arquivoDados;

        public ServidorMensagemAjuda(int porta, string arquivoDados = null) : base(porta)
        {
            this.arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mensagens.json");
            Url = "http://127.0.0.1:" + porta + "/servicos/wsMsgAjuda.asmx";
        }

        public string Url { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            ResponderSoap(ctx, operacao =>
            {
                string parametros = operacao.Elements().Select(e => e.Value).FirstOrDefault() ?? "";
                return new XElement(Ns + "getMsgAjudaResponse",
                    new XElement(Ns + "getMsgAjudaResult", GetMsgAjuda(parametros)));
            }, "getMsgAjuda");
        }

        /// <summary>
        /// parametrosJson: {CodigoApp, DataAt, Token}; only CodigoApp picks the answer. The answer
        /// is a ListaMensagens: Status (0 = ok), DataAt of the data, Mensagens and MensagensCount.
        /// </summary>
        private string GetMsgAjuda(string parametrosJson)
        {
            JObject parametros = JObject.Parse(parametrosJson);
            int codigoApp = (int)parametros["CodigoApp"];

            JObject dados = JsonConvert.DeserializeObject<JObject>(File.ReadAllText(arquivoDados, Encoding.UTF8),
                new JsonSerializerSettings { DateParseHandling = DateParseHandling.None });
            JObject app = dados["Aplicativos"].Children<JObject>().FirstOrDefault(a => (int)a["CodigoApp"] == codigoApp);
            if (app == null)
                return Resposta(1, "Aplicativo " + codigoApp + " não encontrado.", null, new JArray());

            return Resposta(0, "OK", (string)app["DataAt"], (JArray)app["Mensagens"]);
        }

        private static string Resposta(int codigo, string descricao, string dataAt, JArray mensagens)
        {
            var resposta = new JObject
            {
                ["Status"] = new JObject { ["Codigo"] = codigo, ["Descricao"] = descricao },
                ["DataAt"] = dataAt,
                ["Mensagens"] = mensagens,
                ["MensagensCount"] = mensagens.Count
            };
            return resposta.ToString(Formatting.None);
        }
    }
}

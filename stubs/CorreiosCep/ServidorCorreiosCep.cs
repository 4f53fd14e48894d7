// Stand-in for the postal-code (CEP) lookup SOAP web service (wsCorreios.asmx) that 033's
// wsCorreiosBuscaCEP client calls through Utils.CEP (frmClienteCadastro, DeliveryEnderecoDeEntrega).
// It answers SOAP 1.1 on 127.0.0.1 the operation the program calls, getEnderecoByCEP, from a JSON
// data file (ceps.json beside it: the cities by IBGE code and the CEPs with street, district and
// city code): a ModeloCEP with Status 0 and the address, or Status 1 for an unknown CEP.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace CorreiosCep
{
    public class ServidorCorreiosCep : ServidorHttp
    {
        private static readonly XNamespace Ns = "http://tempuri.org/";

        private readonly string arquivoDados;

        public ServidorCorreiosCep(int porta, string arquivoDados = null) : base(porta)
        {
            this.arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ceps.json");
            Url = "http://127.0.0.1:" + porta + "/wsCorreios.asmx";
        }

        public string Url { get; private set; }

        /// <summary>How many CEPs were asked for.</summary>
        public int Consultas { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            ResponderSoap(ctx, operacao =>
            {
                JObject dados = JObject.Parse(File.ReadAllText(arquivoDados, Encoding.UTF8));
                string cep = operacao.Elements().Select(e => e.Value).FirstOrDefault() ?? "";
                return new XElement(Ns + "getEnderecoByCEPResponse",
                    new XElement(Ns + "getEnderecoByCEPResult", Endereco(dados, cep).Select(p => new XElement(Ns + p.Name, (string)p.Value))));
            }, "getEnderecoByCEP");
        }

        private static JObject Cidade(JObject dados, string codigo)
        {
            return dados["Cidades"].Children<JObject>().FirstOrDefault(c => (string)c["cCidade"] == codigo.Trim());
        }

        /// <summary>The ModeloCEP fields in the contract's order; an unknown CEP gives Status 1 alone.</summary>
        private JProperty[] Endereco(JObject dados, string cep)
        {
            string digitos = new string(cep.Where(char.IsDigit).ToArray());
            lock (trava) Consultas++;
            JObject achado = dados["Ceps"].Children<JObject>().FirstOrDefault(c => (string)c["CEP"] == digitos);
            JObject cidade = achado == null ? null : Cidade(dados, (string)achado["cCidade"]);
            if (cidade == null)
                return new[] { new JProperty("Status", "1"), new JProperty("StatusDesc", "CEP " + cep + " não encontrado.") };
            return new[]
            {
                new JProperty("Status", "0"), new JProperty("StatusDesc", "OK"),
                new JProperty("Logradouro", (string)achado["Logradouro"]), new JProperty("Bairro", (string)achado["Bairro"]),
                new JProperty("Cidade", (string)cidade["Cidade"]), new JProperty("cCidade", (string)cidade["cCidade"]),
                new JProperty("UF", (string)cidade["UF"]), new JProperty("xUF", (string)cidade["xUF"]), new JProperty("cUF", (string)cidade["cUF"]),
                new JProperty("Pais", "BRASIL"), new JProperty("cPais", "1058"), new JProperty("CEP", digitos)
            };
        }
    }
}

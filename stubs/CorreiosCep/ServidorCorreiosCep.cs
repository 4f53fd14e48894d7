// Stand-in for the postal-code (CEP) lookup SOAP web service (wsCorreios.asmx) that 033's
// wsCorreiosBuscaCEP client calls (frmClienteCadastro, Utils.CEP). It answers SOAP 1.1 on
// 127.0.0.1 from a JSON data file (ceps.json beside it: the cities by IBGE code and the CEPs with
// street, district and city code): getEnderecoByCEP (ModeloCEP, Status 0 = found, 1 = unknown
// CEP), getEnderecoByCEPJSON (the same address as JSON text), getCidadeByCodigo (ModeloCidade)
// and getCidadesByUF (the cities of the state).
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json;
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
                string argumento = operacao.Elements().Select(e => e.Value).FirstOrDefault() ?? "";
                string nome = operacao.Name.LocalName;
                switch (nome)
                {
                    case "getEnderecoByCEP":
                        return Resposta(nome, Endereco(dados, argumento).Select(p => new XElement(Ns + p.Name, (string)p.Value)));
                    case "getEnderecoByCEPJSON":
                        return Resposta(nome, new JObject(Endereco(dados, argumento)).ToString(Formatting.None));
                    case "getCidadeByCodigo":
                        JObject cidade = Cidade(dados, argumento);
                        if (cidade == null) return Resposta(nome);
                        return Resposta(nome, new XElement(Ns + "Cidade", (string)cidade["Cidade"]), new XElement(Ns + "cCidade", (string)cidade["cCidade"]),
                            new XElement(Ns + "xCidade", (string)cidade["Cidade"]), new XElement(Ns + "UF", (string)cidade["UF"]),
                            new XElement(Ns + "cUF", (string)cidade["cUF"]), new XElement(Ns + "xUF", (string)cidade["xUF"]));
                    default:
                        return Resposta(nome, dados["Cidades"].Children<JObject>()
                            .Where(c => string.Equals((string)c["UF"], argumento.Trim(), StringComparison.OrdinalIgnoreCase))
                            .Select(c => new XElement(Ns + "getCidadesRet",
                                new XElement(Ns + "cCidade", (string)c["cCidade"]), new XElement(Ns + "xCidade", (string)c["Cidade"]),
                                new XElement(Ns + "Cidade", (string)c["Cidade"]), new XElement(Ns + "cUF", (string)c["cUF"]),
                                new XElement(Ns + "xUF", (string)c["xUF"]), new XElement(Ns + "UF", (string)c["UF"]))));
                }
            }, "getEnderecoByCEP", "getEnderecoByCEPJSON", "getCidadeByCodigo", "getCidadesByUF");
        }

        private static XElement Resposta(string operacao, params object[] resultado)
        {
            return new XElement(Ns + (operacao + "Response"), new XElement(Ns + (operacao + "Result"), resultado));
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

// Stand-in for Ceará's MF-e integrator program (which can't be had here), the way 019's
// MFeController_400 and 023's MFEController talk to it through two folders. Each request is a file
// <id>.xml in the input folder: <Integrador> with Identificador/Valor, Componente Nome and Metodo Nome
// with its Parametros (Nome/Valor). The stand-in takes the file away and writes the answer with the
// same Identificador into the output folder: <Integrador><Identificador><Valor>id</Valor></Identificador>
// <Resposta>…</Resposta></Integrador>.
// - NFCE (019): the "dados" parameter carries a SOAP envelope in base 64, posted to the SEFAZ web
//   service (the SEFAZ stand-in, stubs/Sefaz); <Retorno>numeroSessao|06000|0000|message|||SEFAZ answer
//   in base 64</Retorno>, or "Erro|reason" when the SEFAZ can't be reached or the request has no envelope.
// - The card payment on a POS (023's EnviarPagamento, VerificarStatusValidador, EnviarStatusPagamento,
//   RespostaFiscal), the validator and its POS terminals in memory: EnviarPagamento queues the payment
//   for its SerialPos (IdPagamento, StatusPagamento "EnviadoAoValidador"); PassarCartao is the customer's
//   card on a POS, which pays that POS's waiting payment with the POS's acquirer, and
//   VerificarStatusValidador then answers its authorization (code, NSU, acquirer, brand, first six and
//   last four digits, value), or no value while it waits; EnviarStatusPagamento and RespostaFiscal are
//   acknowledged with the payment's queue id and a closing number.
// Tests start it in-process on their folders.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml;

namespace MFeFolder
{
    public sealed class IntegradorPastas : IDisposable
    {
        private readonly string entrada, saida, urlSefaz;
        private volatile bool parar;
        private Thread laco;

        private sealed class PagamentoPos
        {
            public string Serial, Valor, Adquirente, Bandeira, Cartao, Autorizacao, Nsu;
        }
        private readonly Dictionary<string, PagamentoPos> pagamentos = new Dictionary<string, PagamentoPos>();
        private readonly ConcurrentDictionary<string, string[]> cartoes = new ConcurrentDictionary<string, string[]>();
        private readonly Random aleatorio = new Random();
        private int ultimoPagamento, ultimoNsu, ultimoFechamento;

        public IntegradorPastas(string pastaEntrada, string pastaSaida, string urlSefaz)
        {
            entrada = pastaEntrada; saida = pastaSaida; this.urlSefaz = urlSefaz;
            Directory.CreateDirectory(entrada);
            Directory.CreateDirectory(saida);
        }

        public void Start()
        {
            laco = new Thread(() =>
            {
                while (!parar)
                {
                    foreach (var arquivo in Directory.GetFiles(entrada, "*.xml", SearchOption.TopDirectoryOnly))
                        Atender(arquivo);
                    Thread.Sleep(50);
                }
            }) { IsBackground = true };
            laco.Start();
        }

        private void Atender(string arquivo)
        {
            var pedido = new XmlDocument();
            try { pedido.Load(arquivo); File.Delete(arquivo); }
            catch (IOException) { return; } // still being written
            string id = Texto(pedido, "Identificador/Valor");
            string metodo = pedido.SelectSingleNode("//*[local-name()='Metodo']/@Nome")?.Value;
            var resposta = new List<KeyValuePair<string, string>>();
            switch (metodo)
            {
                case "EnviarPagamento": EnviarPagamento(pedido, resposta); break;
                case "VerificarStatusValidador": VerificarStatusValidador(pedido, resposta); break;
                case "EnviarStatusPagamento":
                case "RespostaFiscal": Confirmar(pedido, metodo, resposta); break;
                default: resposta.Add(new KeyValuePair<string, string>("Retorno", EnviarSefaz(pedido, metodo))); break;
            }
            var xml = new StringBuilder();
            using (var w = XmlWriter.Create(xml, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("Integrador");
                w.WriteStartElement("Identificador"); w.WriteElementString("Valor", id); w.WriteEndElement();
                w.WriteStartElement("Resposta");
                foreach (var campo in resposta) w.WriteElementString(campo.Key, campo.Value);
                w.WriteEndElement();
                w.WriteEndElement();
            }
            string temp = Path.Combine(saida, id + ".tmp");
            File.WriteAllText(temp, xml.ToString(), Encoding.UTF8);
            File.Move(temp, Path.Combine(saida, id + ".xml"));
        }

        private string EnviarSefaz(XmlDocument pedido, string metodo)
        {
            try
            {
                string sessao = Parametro(pedido, "numeroSessao"), dados = Parametro(pedido, "dados");
                if (string.IsNullOrEmpty(dados)) throw new InvalidOperationException("Parâmetro dados ausente no método " + metodo);
                string envelope = Encoding.UTF8.GetString(Convert.FromBase64String(dados));
                string resposta;
                using (var web = new WebClient { Encoding = Encoding.UTF8 })
                {
                    web.Headers[HttpRequestHeader.ContentType] = "application/soap+xml; charset=utf-8";
                    resposta = web.UploadString(urlSefaz, envelope);
                }
                return sessao + "|06000|0000|Processado|||" + Convert.ToBase64String(Encoding.UTF8.GetBytes(resposta));
            }
            catch (Exception ex)
            {
                return "Erro|" + ex.Message.Replace('|', ' ');
            }
        }

        /// <summary>The customer's card on the POS of that serial, whose acquirer authorizes; it pays the POS's waiting payment.</summary>
        public void PassarCartao(string serialPos, string adquirente, string bandeira, string numeroCartao)
        {
            cartoes[serialPos] = new[] { adquirente, bandeira, numeroCartao };
        }

        private void EnviarPagamento(XmlDocument pedido, List<KeyValuePair<string, string>> resposta)
        {
            string id = (++ultimoPagamento).ToString();
            pagamentos[id] = new PagamentoPos { Serial = Parametro(pedido, "SerialPos"), Valor = Parametro(pedido, "ValorTotalVenda") };
            resposta.Add(new KeyValuePair<string, string>("IdPagamento", id));
            resposta.Add(new KeyValuePair<string, string>("Mensagem", "Pagamento enviado ao POS " + pagamentos[id].Serial));
            resposta.Add(new KeyValuePair<string, string>("StatusPagamento", "EnviadoAoValidador"));
        }

        private void VerificarStatusValidador(XmlDocument pedido, List<KeyValuePair<string, string>> resposta)
        {
            string id = Parametro(pedido, "idFila");
            resposta.Add(new KeyValuePair<string, string>("IdFila", id));
            PagamentoPos pagamento;
            if (!pagamentos.TryGetValue(id ?? "", out pagamento))
            {
                resposta.Add(new KeyValuePair<string, string>("Mensagem", "Pagamento nao encontrado"));
                return;
            }
            string[] cartao;
            if (pagamento.Autorizacao == null && cartoes.TryRemove(pagamento.Serial ?? "", out cartao))
            {
                pagamento.Adquirente = cartao[0]; pagamento.Bandeira = cartao[1]; pagamento.Cartao = cartao[2];
                pagamento.Autorizacao = aleatorio.Next(100000, 1000000).ToString();
                pagamento.Nsu = (++ultimoNsu).ToString("D6");
            }
            if (pagamento.Autorizacao == null)
            {
                resposta.Add(new KeyValuePair<string, string>("Mensagem", "Aguardando pagamento no POS " + pagamento.Serial));
                return;
            }
            resposta.Add(new KeyValuePair<string, string>("CodigoAutorizacao", pagamento.Autorizacao));
            resposta.Add(new KeyValuePair<string, string>("Bin", pagamento.Cartao.Substring(0, 6)));
            resposta.Add(new KeyValuePair<string, string>("InstituicaoFinanceira", pagamento.Adquirente));
            resposta.Add(new KeyValuePair<string, string>("UltimosQuatroDigitos", pagamento.Cartao.Substring(pagamento.Cartao.Length - 4)));
            resposta.Add(new KeyValuePair<string, string>("CodigoPagamento", pagamento.Nsu));
            resposta.Add(new KeyValuePair<string, string>("ValorPagamento", pagamento.Valor));
            resposta.Add(new KeyValuePair<string, string>("Tipo", pagamento.Bandeira));
        }

        /// <summary>EnviarStatusPagamento ("IdFila") answers the payment's queue id, RespostaFiscal ("idFila") a closing number of its own.</summary>
        private void Confirmar(XmlDocument pedido, string metodo, List<KeyValuePair<string, string>> resposta)
        {
            string id = Parametro(pedido, metodo == "RespostaFiscal" ? "idFila" : "IdFila");
            if (!pagamentos.ContainsKey(id ?? ""))
            {
                resposta.Add(new KeyValuePair<string, string>("Retorno", "Erro|Pagamento nao encontrado"));
                return;
            }
            resposta.Add(new KeyValuePair<string, string>("Retorno", metodo == "RespostaFiscal" ? (++ultimoFechamento).ToString() : id));
            resposta.Add(new KeyValuePair<string, string>("IdFila", id));
        }

        private static string Texto(XmlDocument doc, string caminho) =>
            doc.SelectSingleNode("//*[local-name()='" + caminho.Replace("/", "']/*[local-name()='") + "']")?.InnerText ?? "";

        private static string Parametro(XmlDocument doc, string nome) =>
            doc.SelectNodes("//*[local-name()='Parametro']").OfType<XmlElement>()
               .Where(p => p.SelectSingleNode("*[local-name()='Nome']")?.InnerText == nome)
               .Select(p => p.SelectSingleNode("*[local-name()='Valor']")?.InnerText).FirstOrDefault();

        public void Dispose()
        {
            parar = true;
            laco?.Join(2000);
        }
    }
}

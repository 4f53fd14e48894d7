// Stand-in for Ceará's MF-e integrator program (which can't be had here), the way 019's
// MFeController_400 talks to it through two folders. Each request is a file <id>.xml in the input
// folder: <Integrador> with Identificador/Valor, Componente Nome (NFCE) and Metodo Nome with its
// Parametros (Nome/Valor); the "dados" parameter carries a SOAP envelope in base 64. The stand-in
// takes the file away, posts that envelope to the SEFAZ web service (the SEFAZ stand-in, stubs/Sefaz)
// and writes the answer with the same Identificador into the output folder:
// <Integrador><Identificador><Valor>id</Valor></Identificador><Resposta><Retorno>numeroSessao|06000|
// 0000|message|||SEFAZ answer in base 64</Retorno></Resposta></Integrador>, or "Erro|reason" when the
// SEFAZ can't be reached or the request has no envelope. Tests start it in-process on their folders.
using System;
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
            string retorno;
            try
            {
                string sessao = Parametro(pedido, "numeroSessao"), dados = Parametro(pedido, "dados");
                if (string.IsNullOrEmpty(dados)) throw new InvalidOperationException("Parâmetro dados ausente no método " + pedido.SelectSingleNode("//*[local-name()='Metodo']/@Nome")?.Value);
                string envelope = Encoding.UTF8.GetString(Convert.FromBase64String(dados));
                string resposta;
                using (var web = new WebClient { Encoding = Encoding.UTF8 })
                {
                    web.Headers[HttpRequestHeader.ContentType] = "application/soap+xml; charset=utf-8";
                    resposta = web.UploadString(urlSefaz, envelope);
                }
                retorno = sessao + "|06000|0000|Processado|||" + Convert.ToBase64String(Encoding.UTF8.GetBytes(resposta));
            }
            catch (Exception ex)
            {
                retorno = "Erro|" + ex.Message.Replace('|', ' ');
            }
            var xml = new StringBuilder();
            using (var w = XmlWriter.Create(xml, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("Integrador");
                w.WriteStartElement("Identificador"); w.WriteElementString("Valor", id); w.WriteEndElement();
                w.WriteStartElement("Resposta"); w.WriteElementString("Retorno", retorno); w.WriteEndElement();
                w.WriteEndElement();
            }
            string temp = Path.Combine(saida, id + ".tmp");
            File.WriteAllText(temp, xml.ToString(), Encoding.UTF8);
            File.Move(temp, Path.Combine(saida, id + ".xml"));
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

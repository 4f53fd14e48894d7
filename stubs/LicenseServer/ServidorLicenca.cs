// Stand-in for the licence-registration SOAP web service (wsRegistro.asmx: getSetRegistro) that
// 033's Ativacao.Registro calls. It answers SOAP 1.1 on 127.0.0.1 and always refuses: every
// registration it is asked about comes back with Quit set (block the program).
using System;
using System.Linq;
using System.Net;
using System.Xml.Linq;
using StandInHttp;

namespace LicenseServer
{
    public class ServidorLicenca : ServidorHttp
    {
        private static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        private static readonly XNamespace Ns = "http://tempuri.org/";

        public ServidorLicenca(int porta) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/wsRegistro.asmx";
        }

        public string Url { get; private set; }

        /// <summary>How many registrations were asked about (and refused).</summary>
        public int Pedidos { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            XElement corpo;
            int status = 200;
            try
            {
                XElement operacao = XDocument.Parse(LerCorpo(ctx.Request)).Descendants()
                    .FirstOrDefault(e => e.Name.LocalName == "getSetRegistro");
                if (operacao == null) throw new InvalidOperationException("Operação não atendida.");
                string cnpj = operacao.Elements().FirstOrDefault(e => e.Name.LocalName == "CNPJ")?.Value ?? "";
                lock (trava) Pedidos++;
                string mensagem = "Licença não liberada" + (cnpj.Length > 0 ? " para o CNPJ " + cnpj : "") + ".";
                corpo = new XElement(Ns + "getSetRegistroResponse",
                    new XElement(Ns + "getSetRegistroResult",
                        new XElement(Ns + "cStatus", 1),
                        new XElement(Ns + "xStatus", "Recusado"),
                        new XElement(Ns + "Msg", true),
                        new XElement(Ns + "xMsg", mensagem),
                        new XElement(Ns + "Quit", true),
                        new XElement(Ns + "Save", false),
                        new XElement(Ns + "Sql", false)));
            }
            catch (Exception e)
            {
                status = 500;
                corpo = new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", e.Message));
            }
            var envelope = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName),
                new XElement(Soap + "Body", corpo));
            Escrever(ctx, status, "<?xml version=\"1.0\" encoding=\"utf-8\"?>" + envelope.ToString(SaveOptions.DisableFormatting), "text/xml; charset=utf-8");
        }
    }
}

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
            ResponderSoap(ctx, operacao =>
            {
                string cnpj = operacao.Elements().FirstOrDefault(e => e.Name.LocalName == "CNPJ")?.Value ?? "";
                lock (trava) Pedidos++;
                string mensagem = "Licença não liberada" + (cnpj.Length > 0 ? " para o CNPJ " + cnpj : "") + ".";
                return new XElement(Ns + "getSetRegistroResponse",
                    new XElement(Ns + "getSetRegistroResult",
                        new XElement(Ns + "cStatus", 1),
                        new XElement(Ns + "xStatus", "Recusado"),
                        new XElement(Ns + "Msg", true),
                        new XElement(Ns + "xMsg", mensagem),
                        new XElement(Ns + "Quit", true),
                        new XElement(Ns + "Save", false),
                        new XElement(Ns + "Sql", false)));
            }, "getSetRegistro");
        }
    }
}

// Stand-in for the NFC-e time web service (wsnfce.asmx) that 002's Webservice.GetDataHora calls
// through wsNFCeSoapClient: SOAP 1.1 on 127.0.0.1, getDataHora (Brasília time) and
// getDataHoraByUF (the time in the state's zone), as "dd/MM/yyyy HH:mm:ss"; an unknown state is
// a SOAP fault.
using System;
using System.Linq;
using System.Net;
using System.Xml.Linq;
using StandInHttp;

namespace WsNFCe
{
    public class ServidorWsNFCe : ServidorHttp
    {
        private static readonly XNamespace Ns = "http://tempuri.org/";
        private static readonly string[] Ufs = { "AC", "AL", "AM", "AP", "BA", "CE", "DF", "ES", "GO", "MA", "MG", "MS", "MT", "PA", "PB",
                                                 "PE", "PI", "PR", "RJ", "RN", "RO", "RR", "RS", "SC", "SE", "SP", "TO" };

        public ServidorWsNFCe(int porta) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/nfce_servicos/wsnfce.asmx";
        }

        public string Url { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            ResponderSoap(ctx, operacao =>
            {
                string uf = operacao.Name.LocalName == "getDataHora" ? "DF"
                          : (string)operacao.Elements().FirstOrDefault(e => e.Name.LocalName == "UF");
                return new XElement(Ns + (operacao.Name.LocalName + "Response"),
                    new XElement(Ns + (operacao.Name.LocalName + "Result"), DataHora(uf).ToString("dd/MM/yyyy HH:mm:ss")));
            }, "getDataHora", "getDataHoraByUF");
        }

        /// <summary>Brazilian zones without daylight saving: AC UTC-5; AM, MS, MT, RO, RR UTC-4; the others UTC-3.</summary>
        public static DateTime DataHora(string uf)
        {
            uf = (uf ?? "").Trim().ToUpperInvariant();
            if (!Ufs.Contains(uf)) throw new ArgumentException("UF inválida: " + uf);
            int fuso = uf == "AC" ? -5 : new[] { "AM", "MS", "MT", "RO", "RR" }.Contains(uf) ? -4 : -3;
            return DateTime.UtcNow.AddHours(fuso);
        }
    }
}

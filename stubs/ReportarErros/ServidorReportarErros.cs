// Stand-in for the error-report SOAP web service (wsUpdate.asmx, operation setReportarErro) that
// 033's wsReportarErros.wsUpdateSoapClient calls. It answers SOAP 1.1 on 127.0.0.1 and keeps each
// report it receives in memory (its fields by name: ID_Update, cProduto, CNPJ, Tela, xErro …).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Xml.Linq;
using StandInHttp;

namespace ReportarErros
{
    public class ServidorReportarErros : ServidorHttp
    {
        private static readonly XNamespace Ns = "http://tempuri.org/";

        private readonly List<IReadOnlyDictionary<string, string>> erros = new List<IReadOnlyDictionary<string, string>>();

        public ServidorReportarErros(int porta) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/wsUpdate.asmx";
        }

        public string Url { get; private set; }

        /// <summary>Raised for each report received.</summary>
        public event Action<IReadOnlyDictionary<string, string>> Recebido;

        /// <summary>The reports received so far, oldest first.</summary>
        public IReadOnlyList<IReadOnlyDictionary<string, string>> Erros
        {
            get { lock (trava) return erros.ToList(); }
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            ResponderSoap(ctx, operacao =>
            {
                var erro = operacao.Elements().ToDictionary(e => e.Name.LocalName, e => e.Value);
                lock (trava) erros.Add(erro);
                Recebido?.Invoke(erro);
                return new XElement(Ns + "setReportarErroResponse");
            }, "setReportarErro");
        }
    }
}

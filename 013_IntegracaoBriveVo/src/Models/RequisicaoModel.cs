/*
 * Holds the parts of one HTTP request: method, endpoint, URL parameters, headers, JSON or form
 * body, base and full URL, and whether a token is sent.
 */
using System;
using System.Collections.Specialized;  //Pois tem acesso ao (NameValueCollection)
using System.Runtime.InteropServices;
using RestSharp;

namespace IntegracaoBriveVo.Models
{
    [ComVisible(false)]
    internal class RequisicaoModel
    {
        private string _EndPoint;
        private Method _Metodo = Method.GET;
        public bool UtilizaToken { get; set; } = true;

        internal RequisicaoModel()
        {
            // Only the headers are created here, so ParametrosURL and FORMRequisicao stay null
            // until assigned.
            CabecalhoHTTP = new NameValueCollection();
        }

        public Method Metodo {
            get { return _Metodo; }
            set { _Metodo = value; }
        }
        public NameValueCollection ParametrosURL { get; set; }
        public NameValueCollection CabecalhoHTTP { get; set; }
        public string JSONRequisicao { get; set; }
        public NameValueCollection FORMRequisicao { get; set; }
        public string EndPoint {
            get { return _EndPoint; }
            set
            {
                // Leading slashes are removed, so "/produtos" is stored as "produtos", and empty
                // input becomes null.
                _EndPoint = string.IsNullOrEmpty(value) ? null : value.TrimStart('/');
            }
        }
        public string UrlBase { get; set; }
        public string UrlCompletaRequisicao { get; set; }

        [Obsolete]
        public void Clear()
        {
            // Resets the method to GET and empties the collections in place, leaving UrlBase,
            // FORMRequisicao and UtilizaToken unchanged.
            _Metodo = Method.GET;

            if (ParametrosURL != null)  ParametrosURL.Clear();
            if (CabecalhoHTTP != null)  CabecalhoHTTP.Clear();

            JSONRequisicao = null;
            _EndPoint = null;
            UrlCompletaRequisicao = null;
        }
    }
}

using System.Collections.Specialized;

namespace alrarel.softconnect.integration.api.Models
{
    internal class RequisicaoModel
    {
        private string _EndPoint;
        public bool UtilizaToken { get; set; } = true;

        internal RequisicaoModel()
        {
            CabecalhoHTTP = new NameValueCollection();
        }

        /// <summary>
        /// This part's own Method (not RestSharp's); WebController maps it by name.
        /// </summary>
        public Method Metodo { get; set; } = Method.GET;
        public NameValueCollection CabecalhoHTTP { get; set; }
        public string JSONRequisicao { get; set; }
        public NameValueCollection FORMRequisicao { get; set; }
        public string EndPoint
        {
            get { return _EndPoint; }
            set { _EndPoint = string.IsNullOrEmpty(value) ? null : value.TrimStart('/'); }
        }
        public string UrlBase { get; set; }
    }
}

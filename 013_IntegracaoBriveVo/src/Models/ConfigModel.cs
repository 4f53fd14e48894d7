using System;
using Newtonsoft.Json;

namespace IntegracaoBriveVo.Models
{
    public class ConfigModel
    {
        private string _StoreUrl = null;

        public string Token { get; set; }
        public DateTime TokenValidade { get; set; }
        /// <summary>
        /// Keeps its leading slash, while StoreUrl never ends in one.
        /// </summary>
        public string TokenEndPoint { get; set; } = "/authentication/token";
        public string StoreUrl 
        {
            get {   return _StoreUrl; }
            set {

                if (!string.IsNullOrEmpty(value))
                    _StoreUrl = value.TrimEnd('/');
                else
                    _StoreUrl = null;
            } 
        }
        public string DeviceID { get; set; }
        public string ClientID { get; set; }
        public string ClientSecret { get; set; }

        public int IrParaWSProdutosEspecificos { get; set; }
        /// <summary>
        /// Milliseconds: 3 * 60 * 1000 = 180000, i.e. three minutes.
        /// </summary>
        public int Timeout { get; set; } = 3 * 60 * 1000; //180.000 MS = 3min

        public bool BancoSQLServer { get; set; }

        public string LojaSelecionada { get; set; }
        public int IdLojaSelecionada { get; set; }

        /// <summary>
        /// Não é usado o campo, mas está para preencher o código em caso de problema recorrente
        /// </summary>
        public int CodPagamentoDuplicata { get; set; }

        /// <summary>
        /// Não é usado o campo, mas está para preencher o código em caso de problema recorrente
        /// </summary>
        public int CodPagamentoBoleto { get; set; }

        /// <summary>
        /// Não é usado o campo, mas está para preencher o código em caso de problema recorrente
        /// </summary>
        public int IrParaWsClientesBloqueados { get; set; }

        /// <summary>
        /// Não é usado o campo, mas está para preencher o código em caso de problema recorrente
        /// </summary>
        public int IrParaWsProdutosComEstoque { get; set; }
    }
}

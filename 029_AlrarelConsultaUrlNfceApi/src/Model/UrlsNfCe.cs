using Newtonsoft.Json;

namespace Alrarel.ConsultaUrlNfce.Api.Model
{
    /// <summary>
    /// One state's NFC-e addresses, mapped to the service's snake_case JSON names and also stored
    /// this way in the settings cache.
    /// </summary>
    public class UrlsNfCe
    {
        /// <summary>
        /// Sigla do estado
        /// </summary>
        [JsonProperty("uf")]
        public string Uf { get; set; }

        /// <summary>
        /// Código do estado
        /// </summary>
        [JsonProperty("codigo_uf")]
        public int CodigoUf { get; set; }

        /// <summary>
        /// Descrição da url
        /// </summary>
        [JsonProperty("descricao")]
        public string Descricao { get; set; }

        /// <summary>
        /// Url homologação consulta
        /// </summary>
        [JsonProperty("url_homologacao_consulta")]
        public string UrlHomologacaoConsulta { get; set; }

        /// <summary>
        /// Url homologação qrcode
        /// </summary>
        [JsonProperty("url_homologacao_qrcode")]
        public string UrlHomologacaoQrcode { get; set; }

        /// <summary>
        /// Url produção consulta
        /// </summary>
        [JsonProperty("url_producao_consulta")]
        public string UrlProducaoConsulta { get; set; }

        /// <summary>
        /// Url produção qrcode
        /// </summary>
        [JsonProperty("url_producao_qrcode")]
        public string UrlProducaoQrcode { get; set; }
    }
}

/*
 * Maps the venda and nota flags and the ambiente, modelo, chave_acesso, xml, numero and serie
 * values of a guid lookup result to properties through Newtonsoft; every value except the two
 * flags is kept as a string.
 */
using Newtonsoft.Json;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
{
    public class PedidoConsultarGuidDto
    {
        [JsonProperty("venda")]
        public bool Venda { get; set; }

        [JsonProperty("nota")]
        public bool Nota { get; set; }

        [JsonProperty("ambiente")]
        public string Ambiente { get; set; }

        [JsonProperty("modelo")]
        public string Modelo { get; set; }

        [JsonProperty("chave_acesso")]
        public string ChaveAcesso { get; set; }

        [JsonProperty("xml")]
        public string Xml { get; set; }

        [JsonProperty("numero")]
        public string Numero { get; set; }

        [JsonProperty("serie")]
        public string Serie { get; set; }
    }
}

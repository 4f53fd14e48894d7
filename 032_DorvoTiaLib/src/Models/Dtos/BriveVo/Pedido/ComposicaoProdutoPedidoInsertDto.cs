/*
 * Payload for one component of an order item, serialized with Newtonsoft; produto_empresa_grade_id
 * has no attribute, so its own name is its JSON key.
 */
using Newtonsoft.Json;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
{
    public class ComposicaoProdutoPedidoInsertDto
    {
        public string produto_empresa_grade_id { get; set; }

        [JsonProperty("produto_id")]
        public string ProdutoId { get; set; }

        [JsonProperty("quantidade")]
        public float Quantidade { get; set; }
    }
}

/*
 * One order line inside the produtos list of the order payload, serialized with Newtonsoft. Price,
 * discounts, surcharge, quantity and commissions are float values passed through as given, and
 * each line can carry its own list of ComposicaoProdutoPedidoInsertDto components.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
{
    public class ProdutoPedidoInsertDto
    {
        [JsonProperty("produto_empresa_grade_id")]
        public string ProdutoEmpresaGradeId { get; set; }

        [JsonProperty("produto_id")]
        public string ProdutoId { get; set; }

        [JsonProperty("preco_compra")]
        public float PrecoCompra { get; set; }

        [JsonProperty("preco")]
        public float Preco { get; set; }

        [JsonProperty("desconto_valor_item")]
        public float DescontoValorItem { get; set; }

        [JsonProperty("acrescimo_valor_item")]
        public float AcrescimoValorItem { get; set; }

        [JsonProperty("quantidade")]
        public float Quantidade { get; set; }

        [JsonProperty("comissao")]
        public float ComissaoItem { get; set; }

        [JsonProperty("tipo_promocao")]
        public string TipoPromocao { get; set; }

        /// <summary>
        /// TemPromocao is written under promocao_aplicada. Nothing here ties it to tipo_promocao or
        /// valor_desconto_promocao, so callers must keep the three consistent.
        /// </summary>
        [JsonProperty("promocao_aplicada")]
        public bool TemPromocao { get; set; }

        [JsonProperty("valor_desconto_promocao")]
        public float DescontoPromocaoValor { get; set; }

        [JsonProperty("comissao_atendente")]
        public float ComissaoAtendente { get; set; }

        [JsonProperty("atendente_item")]
        public int? AtendenteItemID { get; set; }

        [JsonProperty("cobrar_taxa_servico")]
        public bool CobrarTaxaServico { get; set; }

        /// <summary>
        /// Stays null unless the caller assigns a list.
        /// </summary>
        [JsonProperty("composicoes")]
        public List<ComposicaoProdutoPedidoInsertDto> Composicoes { get; set; }
    }
}

using IntegracaoBriveVo.API.Models.BriveVo.API;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Sales read back from api/vendas/filtro (paged by meta.page.next).</summary>
    public class PedidoVendas : ModeloBase<PedidoVendasData> { }

    public class PedidoVendasData
    {
        public long id { get; set; }
        public string api_guid { get; set; }
        public string api_data_hora_venda { get; set; }
        public long empresa_id { get; set; }
        public long cliente_id { get; set; }
        public string chave_acesso { get; set; }
        public string numero_nfe { get; set; }
        public string serie { get; set; }
        public string valor_total { get; set; }
    }

    /// <summary>One sale looked up by its guid (api/vendas/vendas/consulta); nota tells whether it has an invoice.</summary>
    public class Vendas : ModeloBaseSingle<VendasData> { }

    public class VendasData
    {
        public long id { get; set; }
        public string api_guid { get; set; }
        public bool nota { get; set; }
        public string chave_acesso { get; set; }
        public string numero_nfe { get; set; }
        public string serie { get; set; }
    }
}

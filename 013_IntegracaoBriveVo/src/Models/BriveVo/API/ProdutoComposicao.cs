using IntegracaoBriveVo.API.Models.BriveVo.API;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Product compositions (api/produtos/produto-composicao): raw material and quantity.</summary>
    public class ProdutoComposicao : ModeloBase<ProdutoComposicaoData> { }

    public class ProdutoComposicaoData
    {
        public string id { get; set; }
        public string produto_id { get; set; }
        public string materia_prima_id { get; set; }
        public string quantidade { get; set; }
    }
}

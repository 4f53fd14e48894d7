using IntegracaoBriveVo.API.Models.BriveVo.API;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Manufacturers (api/produtos/fabricantes).</summary>
    public class ProdutosFabricantes : ModeloBase<ProdutosFabricantesData> { }

    public class ProdutosFabricantesData
    {
        public int id { get; set; }
        public string nome { get; set; }
    }
}

/*
 * Paged list of ProdutoDeletadoData rows, both ids held as strings, not integers.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class ProdutosDeletados : ModeloBase<ProdutoDeletadoData> { }
    public class ProdutoDeletadoData
    {
        public string id { get; set; }
        public string produto_id { get; set; }
    }
}

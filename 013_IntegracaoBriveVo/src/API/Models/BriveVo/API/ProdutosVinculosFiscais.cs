namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    /// <summary>
    /// Paged list whose rows use a type from the IntegracaoBriveVo.Models namespace.
    /// </summary>
    public class ProdutosVinculosFiscais : ModeloBase<IntegracaoBriveVo.Models.BriveVo.API.ProdutosProdutosDataVinculoFiscal> { }


}

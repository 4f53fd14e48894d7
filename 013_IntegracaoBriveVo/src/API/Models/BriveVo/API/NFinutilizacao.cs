/*
 * Paged list whose rows each hold a single xml string.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class NFInutilizacao : ModeloBase<NFInutilizacaoData> { }
    
    public class NFInutilizacaoData
    {
        public string xml { get;set; }
    }
}

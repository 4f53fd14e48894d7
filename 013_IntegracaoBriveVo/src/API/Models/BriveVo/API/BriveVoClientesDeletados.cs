/*
 * Paged list of ClienteDeletadoData rows whose id and cliente_id are both strings.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class ClientesDeletados : ModeloBase<ClienteDeletadoData> { }
    public class ClienteDeletadoData
    {
        public string id { get; set; }
        public string cliente_id { get; set; }
    }
}

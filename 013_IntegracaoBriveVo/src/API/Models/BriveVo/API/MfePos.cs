/*
 * Pairs a paged MfePosData list with MfePosInsert, which holds only credenciadora_id, descricao
 * and serial and leaves out id and empresa_id.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class MfePos : ModeloBase<MfePosData> { }
    public class MfePosData
    {
        public int id { get; set; }
        public int empresa_id { get; set; }
        public int credenciadora_id { get; set; }
        public string descricao { get; set; }
        public string serial { get; set; }
    }

    public class MfePosInsert
    {
            public int credenciadora_id {get;set;}
            public string descricao {get;set;}
            public string serial {get;set;}
    }
}

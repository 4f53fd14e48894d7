using IntegracaoBriveVo.API.Models.BriveVo.API;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Print sectors (api/restaurantes/setoresimpressao).</summary>
    public class SetorImpressao : ModeloBase<SetorImpressaoData> { }

    public class SetorImpressaoData
    {
        public int id { get; set; }
        public int empresa_id { get; set; }
        public string nome { get; set; }
        public string impressora { get; set; }
        public int painel_cozinha { get; set; }
        public string kds_painel { get; set; }
    }
}

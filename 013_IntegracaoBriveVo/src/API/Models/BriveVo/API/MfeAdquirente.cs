/*
 * Paged list of MfeAdquirenteData rows; its key property is named Id with a capital letter, unlike
 * the lower-case fields beside it.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class MfeAdquirente : ModeloBase<MfeAdquirenteData>
    {
    }
    public class MfeAdquirenteData
    {
        public int Id { get; set; }
        public int credenciadora_id { get; set; }
        public string adquirente_descricao { get; set; }
        public string cnpj_adquirente { get; set; }
        public string chave_requisicao { get; set; }

    }
}

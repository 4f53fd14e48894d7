/*
 * Plain record not wrapped in ModeloBase; except for the int id, every field, including
 * permitir_excluir, atendente and the timestamps, is a string.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class FuncionarioFuncao
    {
        public int id { get; set; }
        public string nome { get; set; }
        public string permitir_excluir { get; set; }
        public string atendente { get; set; }
        public string created_at { get; set; }
        public string updated_at { get; set; }
        public string deleted_at { get; set; }
    }
}

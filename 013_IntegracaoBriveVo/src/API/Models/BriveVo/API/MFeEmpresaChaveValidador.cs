/*
 * Paged list whose rows carry only the mfe_chave_validador string.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class MfeEmpresaChaveValidador : ModeloBase<MfeEmpresaChaveValidadorData>
    {
    }

    public class MfeEmpresaChaveValidadorData
    {
        public  string mfe_chave_validador { get; set; }

    }
}

/*
 * CredenciadoraData holds an integer id, a nome and a cnpj string, and Credenciadora wraps it
 * through ModeloBase.
 */
using Newtonsoft.Json;
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Credenciadora : ModeloBase<CredenciadoraData> { }
    public class CredenciadoraData
    {

        public int id { get; set; }

        public string nome { get; set; }
        
        public string cnpj { get; set; }

    }
}

/*
 * EmpresaConfiguracaoChavesData holds one key configuration: a description, a type, a client_id
 * and client_secret pair, an ambiente_teste value and two softconnect identifiers.
 * EmpresaConfiguracaoChaves wraps it through ModeloBase.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class EmpresaConfiguracaoChaves : ModeloBase<EmpresaConfiguracaoChavesData>{}
    public class EmpresaConfiguracaoChavesData
    {

        public int id { get; set; }

        public string description { get; set; }

        public string type { get; set; }


        public string client_id { get; set; }


        public string client_secret { get; set; }

        /// <summary>
        /// An int rather than a bool.
        /// </summary>
        public int ambiente_teste { get; set; }

        public string softconnect_company_id { get; set; }

        public string softconnect_device_id { get; set; }

    }
}

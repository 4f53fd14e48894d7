/*
 * EmpresaCnpjAutorizadoData pairs a long id and a long empresa_id with a cnpj string.
 * EmpresaCnpjAutorizado wraps it through ModeloBase.
 */
using Newtonsoft.Json;
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class EmpresaCnpjAutorizado : ModeloBase<EmpresaCnpjAutorizadoData> { }
    public class EmpresaCnpjAutorizadoData
    {
        public long id { get; set; }

        public long empresa_id { get; set; }
        public string cnpj { get; set; }

        
    }
}

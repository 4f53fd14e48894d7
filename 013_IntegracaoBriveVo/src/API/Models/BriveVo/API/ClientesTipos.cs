/*
 * ClientesTiposData carries a string id and a nome, and ClientesTipos wraps it through ModeloBase
 * as its generic argument.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API.V1.add;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class ClientesTipos : ModeloBase<ClientesTiposData> { }
    public class ClientesTiposData
    {

        public string id { get; set; }

        public string nome { get; set; }

    }

}

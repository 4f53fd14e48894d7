/*
 * Data shape for one Bairro record: an integer id, a nome and a float taxa_entrega. Bairro wraps
 * it through ModeloBase.
 */
using Newtonsoft.Json;
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Bairro : ModeloBase<BairroData> { }
    public class BairroData
    {

        public int id { get; set; }

        public string nome { get; set; }
        
        public float taxa_entrega { get; set; }

    }
}

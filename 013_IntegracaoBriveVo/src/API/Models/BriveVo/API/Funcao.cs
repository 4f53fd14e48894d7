/*
 * FuncaoData holds an integer id and a nome, and Funcao wraps it through ModeloBase.
 */
using Newtonsoft.Json;
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Funcao : ModeloBase<FuncaoData> { }
    public class FuncaoData
    {

        public int id { get; set; }

        public string nome { get; set; }        

    }
}

/*
 * Holds the parameters of a print command and maps them both ways. Convert fills them from the
 * parametros of an incoming ComandoData. ToApiParametros builds a new ComandoParametro from them
 * and sends tipo_origem as comando_origem.
 */
using Newtonsoft.Json;

namespace CalraRio.ApiManager.Model.ComandoParametros
{
    public class Impressao : IComandoParamentro
    {
        public string tipo { get; set; }
        /// <summary>
        /// Tipo de origem do comando, podendo ser: Mesa, Totem, Delivery, PDV, AppVendas e IntegracaoAPI
        /// </summary>
        public string tipo_origem { get; set; }
        public string impressao { get; set; }
        public string operador_id { get; set; }

        /// <summary>
        /// operador_id is not read here, so it keeps whatever value the caller set, and
        /// ToApiParametros still sends it.
        /// </summary>
        public void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData comando)
        {
            tipo = comando.parametros.tipo;
            tipo_origem = comando.parametros.comando_origem;
            impressao = comando.parametros.impressao;
        }

        public IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro ToApiParametros()
        {
            IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro parametro = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro();
            parametro.comando_origem = tipo_origem;
            parametro.tipo = tipo;
            parametro.impressao = impressao;
            parametro.operador_id = operador_id;
            return parametro;
        }
    }
}

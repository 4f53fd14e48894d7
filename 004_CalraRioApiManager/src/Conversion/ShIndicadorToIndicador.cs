/*
 * Copies the id, commission and name of an IndicadorData into a local Indicador. The using alias
 * makes the name Indicador refer to the Mireria model type.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using Indicador = Mireria.DataManager.Modelo.Indicador;

namespace CalraRio.ApiManager.Conversion
{
    public static  class ShIndicadorToIndicador
    {
        public static Indicador DoConversion(IndicadorData modeloOrigem)
        {
            var indicador = new Indicador();

            

            indicador.ID = modeloOrigem.id;
            indicador.PercentualComissao = modeloOrigem.comissao;
            indicador.Nome = modeloOrigem.nome;

            return indicador;
        }

      

       
    }
}

/*
 * Maps a BriveVo print-sector record into a local RestauranteSetor and stamps it with the given
 * store name as LojaOrigem.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public static class SetorImpressaoDataToSetorImpressao
    {
        public static RestauranteSetor DoConversion(SetorImpressaoData modeloOrigem , string empresa)
        {
            var restauranteSetorImpressao = new RestauranteSetor();
            
            restauranteSetorImpressao.DescricaoImpressora = modeloOrigem.impressora;
            restauranteSetorImpressao.DescricaoSetor = modeloOrigem.nome;
            restauranteSetorImpressao.LojaOrigem = empresa;
            restauranteSetorImpressao.ID = modeloOrigem.id;
            // Any non-zero painel_cozinha counts as true, so both 1 and 2 enable Painel.
            restauranteSetorImpressao.Painel = modeloOrigem.painel_cozinha != 0;
            // A null kds_painel is stored as an empty string.
            restauranteSetorImpressao.kds_painel = modeloOrigem.kds_painel ?? "";

            return restauranteSetorImpressao;
        }
    }
}

/*
 * Builds a BriveVo SetorImpressaoData from a local RestauranteSetor for the given company ID. This
 * is the reverse direction of SetorImpressaoDataToSetorImpressao, but LojaOrigem and kds_painel
 * are not carried over.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;

namespace CalraRio.ApiManager.Conversion
{
    public static class SetorImpressaoToSetorImpressaoData
    {
        public static SetorImpressaoData DoConversion(RestauranteSetor modeloOrigem , int empresaId )
        {
            var setorImpressao = new SetorImpressaoData();

            setorImpressao.empresa_id = empresaId;
            setorImpressao.id = modeloOrigem.ID;
            // Only the printer is guarded, becoming empty text when null. A null DescricaoSetor
            // passes through as is.
            setorImpressao.impressora = modeloOrigem.DescricaoImpressora ?? string.Empty;
            setorImpressao.nome = modeloOrigem.DescricaoSetor;
            // Painel maps back to 1 when true and 0 when false.
            setorImpressao.painel_cozinha = modeloOrigem.Painel ? 1 : 0;

            return setorImpressao;
        }

       
    }
}

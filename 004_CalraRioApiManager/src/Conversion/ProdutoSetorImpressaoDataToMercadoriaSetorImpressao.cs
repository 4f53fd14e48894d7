/*
 * Builds a product print-sector link for the given company. The product id and company are copied
 * as they are, and the sector id goes through StringUtils.ToIntSafe.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public static class ProdutoSetorImpressaoDataToMercadoriaSetorImpressao
    {
        public static MercadoriaSetorImpressao DoConversion(ProdutoSetorImpressaoData modeloOrigem, string empresa)
        {
            var modeloDestino = new MercadoriaSetorImpressao()
            {
                mercadoria_id = modeloOrigem.produto_id,
                loja_origem = empresa,
                setor_impressao_id = StringUtils.ToIntSafe(modeloOrigem.restaurante_setor_id)
            };
            return modeloDestino;
        }
    }
}

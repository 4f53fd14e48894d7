using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public class ProdutoComposicaoDataToMercadoriaComposicao
    {
        public static MercadoriaComposicao DoConversion(ProdutoComposicaoData modeloBriveVo)
        {
            var modeloMireria = new MercadoriaComposicao();
            modeloMireria.ID = StringUtils.ToIntSafe(modeloBriveVo.id);
            modeloMireria.MercadoriaComposicaoID = StringUtils.ToIntSafe(modeloBriveVo.materia_prima_id);
            modeloMireria.MercadoriaID = StringUtils.ToIntSafe(modeloBriveVo.produto_id);
            // The dot is replaced by a comma so the quantity parses under a culture that uses a
            // comma decimal separator; under a dot culture "1.5" would not read as one and a half.
            modeloMireria.Quantidade = decimal.Parse(modeloBriveVo.quantidade.Replace(".", ","));

            return modeloMireria;
        }
    }
}

using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using System.Globalization;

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
            // The dot is replaced by a comma and the quantity is read with a comma decimal
            // separator whatever the machine's culture, so "1.5" gives one and a half.
            modeloMireria.Quantidade = decimal.Parse(modeloBriveVo.quantidade.Replace(".", ","), new NumberFormatInfo { NumberDecimalSeparator = ",", NumberGroupSeparator = "." });

            return modeloMireria;
        }
    }
}

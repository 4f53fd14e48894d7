/*
 * Returns the given combo unchanged, with no field mapping or copying.
 */
using DorvoTia.Lib.Models.Dtos.BriveVo.Mercadoria;
using Mireria.DataManager.Modelo;

namespace DorvoTia.Lib.Helpers.Conversions
{
    internal class RestaurantConversion
    {
        public static MercadoriaCombo ComboConvertModel(MercadoriaCombo combo)
        {
            return combo;
        }
    }
}

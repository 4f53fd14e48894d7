/*
 * Promotion kinds, each given an explicit numeric value from 0 to 5.
 */
namespace UberEats.Api.Enums
{
    public enum PromoTypeEnum
    {
        FLATOFF = 0,
        PERCENTOFF = 1,
        FREEITEM_MINBASKET = 2,
        CATEGORY_DISCOUNT = 3,
        BOGO = 4,
        FREEDELIVERY = 5
    }
}

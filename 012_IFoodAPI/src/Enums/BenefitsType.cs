/*
 * Enumerates three benefit kinds (user tag, item tag, voucher), numbered 0 to 2.
 */
namespace IFood.API.Enums
{
    public enum BenefitsType
    {
        USER_TAG,
        ITEM_TAG,
        VOUCHER
    }
}

/*
 * Ten payment methods with explicit values, running consecutively from 117 for CREDIT to 126 for
 * OTHER_VOUCHER.
 */
namespace IFood.API.Enums
{
    public enum PaymentMethod
    {
        CREDIT = 117,

        DEBIT = 118,

        CASH = 119,

        PIX = 120,

        MEAL_VOUCHER = 121,

        DIGITAL_WALLET = 122,

        EXTERNAL = 123,

        FOOD_VOUCHER = 124,

        OTHER = 125,

        OTHER_VOUCHER = 126
    }
}

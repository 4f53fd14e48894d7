namespace IFood.API.IFoodModels
{
    /// <summary>
    /// Base of DeliveryAddressModel: the plain address fields, the same ones the merchant's
    /// Address holds.
    /// </summary>
    public class AddressModel : Address
    {
    }
}

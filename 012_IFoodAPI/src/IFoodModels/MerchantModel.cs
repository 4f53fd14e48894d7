namespace IFood.API.IFoodModels
{
    /// <summary>
    /// One entry of the merchant list (GetMerchants), as 033's store screen reads it (name,
    /// corporateName): the same merchant that MerchantAdressModel describes in full.
    /// </summary>
    public class MerchantModel : MerchantAdressModel
    {
    }
}

namespace IFood.API.IFoodModels
{
    /// <summary>
    /// Text of one status validation: title is the headline (033 shows it as the store status or
    /// the opening-hours line), subtitle the detail under it.
    /// </summary>
    public class MerchantStatusValidationMessageModel
    {
        public string title { get; set; }
        public string subtitle { get; set; }
    }
}

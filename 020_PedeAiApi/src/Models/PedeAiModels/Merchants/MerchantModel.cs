/*
 * MerchantRootModel wraps one Merchant under merchant. Flags such as accept_cash, accept_card,
 * temporarily_closed, disabled_ordering and leveai_enabled are kept as strings rather than bools,
 * so callers compare their text. Latitude, longitude and post code are strings too, while only the
 * two delivery estimation bounds are ints.
 */
namespace PedeAi.Api.Models.PedeAiModels.Merchants
{
  public class Merchant
  {
    public string id { get; set; }
    public string name { get; set; }
    public string phone { get; set; }
    public string slug { get; set; }
    public string accept_cash { get; set; }
    public string accept_card { get; set; }
    public string delivery_estimation { get; set; }
    public int delivery_estimation_min { get; set; }
    public int delivery_estimation_max { get; set; }
    /// <summary>
    /// Stored as text, unlike the bool is_closed body that SetStoreStatus sends.
    /// </summary>
    public string temporarily_closed { get; set; }
    public string disabled_ordering { get; set; }
    public string leveai_enabled { get; set; }
    public string city { get; set; }
    public string area { get; set; }
    public string number { get; set; }
    public string post_code { get; set; }
    public string latitude { get; set; }
    public string longitude { get; set; }
  }
  public class MerchantRootModel
  {
    public Merchant merchant { get; set; }
  }
}

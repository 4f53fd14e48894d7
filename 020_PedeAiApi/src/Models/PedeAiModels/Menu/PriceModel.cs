/*
 * One size's price and discounted price, identified by size_id and size_name.
 */
namespace PedeAi.Api.Models.PedeAiModels.Menu
{
  public class PriceModel
  {
    public double price { get; set; }
    public double discounted_price { get; set; }
    public int size_id { get; set; }
    public string size_name { get; set; }
  }
}

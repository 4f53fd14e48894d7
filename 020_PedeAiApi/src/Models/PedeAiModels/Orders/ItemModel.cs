/*
 * Line item of an order with its price, discount and quantity. qtd is a double, so fractional
 * quantities fit. Addons come both as a flat addons list and grouped through addon_categories.
 */
using System.Collections.Generic;

namespace PedeAi.Api.Models.PedeAiModels.Orders
{
  public class ItemModel
  {
    public int id { get; set; }
    public string pdv_external_id { get; set; }
    public string name { get; set; }
    public double price { get; set; }
    public double discount { get; set; }
    public double qtd { get; set; }
    public string size { get; set; }
    public string order_notes { get; set; }
    public bool higher_price { get; set; }
    public bool is_pizza { get; set; }
    public List<AddonModel> addons { get; set; }
    public List<AddonCategoryModel> addon_categories { get; set; }
  }
}

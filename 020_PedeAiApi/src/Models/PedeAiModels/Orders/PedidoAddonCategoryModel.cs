/*
 * AddonCategoryModel groups an item's addons by category. AddonModel is one chosen addon with its
 * count, quantity, price and external code.
 */
using System.Collections.Generic;

namespace PedeAi.Api.Models.PedeAiModels.Orders
{
  public class AddonCategoryModel
  {
    public int id { get; set; }
    public string name { get; set; }
    /// <summary>
    /// Nested twice: each category holds a list of addon groups, each group itself a list of
    /// addons.
    /// </summary>
    public List<List<AddonModel>> addons { get; set; }
  }
  public class AddonModel
  {
    public int addon_category { get; set; }
    public int addon_qty { get; set; }
    public string pdv_external_id { get; set; }
    public int id { get; set; }
    public string name { get; set; }
    public int count { get; set; }
    public double price { get; set; }
    public string category_name { get; set; }
  }
}

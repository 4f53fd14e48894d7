/*
 * Option group for a menu item: required and multi_option fields describe how it is chosen.
 * sub_items lists its choices in sequence order.
 */
using System.Collections.Generic;

namespace PedeAi.Api.Models.PedeAiModels.Menu
{
  public class SubCategoryModel
  {
    public int id { get; set; }
    public string multi_option { get; set; }
    public int multi_option_value { get; set; }
    public bool required { get; set; }
    public string name { get; set; }
    public int sequence { get; set; }
    public string description { get; set; }
    public List<SubItemModel> sub_items { get; set; }
  }
}

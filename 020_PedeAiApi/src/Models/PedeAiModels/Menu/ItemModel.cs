/*
 * ItemRootModel lists menu items under items; pdv_external_id holds the external code. This
 * Menu.ItemModel shares its name with Orders.ItemModel, so namespaces must be kept distinct.
 */
using System.Collections.Generic;

namespace PedeAi.Api.Models.PedeAiModels.Menu
{
  public class ItemModel
  {
    public int id { get; set; }
    public string name { get; set; }
    public int sequence { get; set; }
    public string status { get; set; }
    public string item_description { get; set; }
    public bool available { get; set; }
    public bool not_available { get; set; }
    public string pdv_external_id { get; set; }
  }
  public class ItemRootModel
  {
    public List<ItemModel> items { get; set; }
  }
}

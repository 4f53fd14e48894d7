/*
 * ItemDetailRootModel wraps one item under item. The item carries a PriceModel entry for each size
 * and SubCategoryModel option groups with their sub-items, along with display, ordering and
 * availability flags. Its Menu namespace keeps it apart from order items.
 */
using System.Collections.Generic;

namespace PedeAi.Api.Models.PedeAiModels.Menu
{
  public class ItemDetailModel
  {
    public int id { get; set; }
    public string name { get; set; }
    public string description { get; set; }
    public int discount { get; set; }
    public bool fast_order { get; set; }
    public string photo { get; set; }
    public string bigger_photo { get; set; }
    public int sequence { get; set; }
    public List<PriceModel> prices { get; set; }
    public bool charge_pack { get; set; }
    public string category_name { get; set; }
    public bool available { get; set; }
    public List<SubCategoryModel> sub_categories { get; set; }
    public bool higher_price { get; set; }
  }
  public class ItemDetailRootModel
  {
    public ItemDetailModel item { get; set; }
  }
}

/*
 * One menu category with a translated title and subtitle; its entities list refers to contents by
 * id and type instead of embedding items.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class CategoryModel
    {
        public string id { get; set; }
        public MultiLanguageTextModel title { get; set; }
        public MultiLanguageTextModel subtitle { get; set; }
        public List<EntityModel> entities { get; set; }
    }
}

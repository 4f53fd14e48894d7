/*
 * Menu category record sent as the JSON body of the category create and update calls, with
 * property names as keys.
 */
namespace QuadeRix.Api.Models.QuadeRixModels.CategoryManagement
{
    public class CategoryModel
    {
        public int id { set; get; }
        public int id_estabelecimento { set; get; }
        public string name { set; get; }
        public int cat_principal { set; get; }
        public int status { set; get; }
        public decimal price { set; get; }
    }
}

/*
 * One store as listed for store management, with status held as text rather than the StatusStore
 * enum.
 */
namespace AiqFome.Api.Models.AiqFomeModels.StoreManagement
{
    public class Store
    {
        public int id { get; set; }
        public string name { get; set; }
        public string status { get; set; }
        public string city_name { get; set; }
        public string uf { get; set; }
    }
}

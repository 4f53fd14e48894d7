/*
 * Store data embedded in an order, separate from the StoreManagement class of the same name.
 */
namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement
{
    public class Store
    {
        public string name { get; set; }
        public string phones { get; set; }
        public int preparation_time { get; set; }
    }
}

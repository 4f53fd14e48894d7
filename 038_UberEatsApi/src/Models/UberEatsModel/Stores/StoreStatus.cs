/*
 * A store's name, id and status, all kept as strings.
 */
namespace UberEats.Api.Models.UberEatsModel.Stores
{
    public class StoreStatus
    {
        public string name { get; set; }
        public string store_id { get; set; }
        public string status { get; set; }
    }
}

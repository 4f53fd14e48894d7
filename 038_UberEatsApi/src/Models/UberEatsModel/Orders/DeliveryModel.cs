/*
 * Delivery details: a location, a type string and free-text notes.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class DeliveryModel
    {
        public LocationModel location { get; set; }
        public string type { get; set; }
        public string notes { get; set; }
    }
}

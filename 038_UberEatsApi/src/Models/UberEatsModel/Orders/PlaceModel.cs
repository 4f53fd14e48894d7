/*
 * Flat address built by LocationModel.place_address; a field stays null when no component of the
 * matching type is found.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class PlaceModel
    {
        public string street { get; set; }
        public string street_number { get; set; }
        public string complement { get; set; }
        public string neighborhood { get; set; }
        public string city { get; set; }
        public string state { get; set; }
        public string postal_code { get; set; }
    }
}

/*
 * A single flag; a missing key deserializes as false.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class DisposableItemsModel
    {
        public bool should_include { get; set; }
    }
}

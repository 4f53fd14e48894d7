/*
 * Packaging preferences, holding only the disposable items choice.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class PackagingModel
    {
        public DisposableItemsModel disposable_items { get; set; }
    }
}

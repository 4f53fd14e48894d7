/*
 * Suspension details; suspend_until is a nullable long, so an absent value stays null.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class SuspensionModel
    {
        public long? suspend_until { get; set; }
        public string reason { get; set; }
    }
}

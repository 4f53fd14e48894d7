/*
 * An id and type pair naming one option inside a modifier group.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class MenuEntityModel
    {
        public string id { get; set; }
        public string type { get; set; }
    }
}

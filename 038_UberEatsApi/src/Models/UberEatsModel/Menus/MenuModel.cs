/*
 * One menu: a translated title and subtitle, service availability for each weekday, and the
 * categories it shows, which are given only as a list of id strings.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class MenuModel
    {
        public string id { get; set; }
        public MultiLanguageTextModel title { get; set; }
        public MultiLanguageTextModel subtitle { get; set; }
        public List<ServiceAvailabilityModel> service_availability { get; set; }
        public List<string> category_ids { get; set; }
    }
}

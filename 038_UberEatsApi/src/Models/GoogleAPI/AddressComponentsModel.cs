/*
 * One address component: its long and short names, plus the type strings that LocationModel
 * searches to pick a component.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.GoogleAPI
{
    public class AddressComponentsModel
    {
        public string long_name { get; set; }
        public string short_name { get; set; }
        public List<string> types { get; set; }
    }
}

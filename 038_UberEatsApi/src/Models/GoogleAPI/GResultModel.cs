/*
 * One place result with address components, formatted address, name and vicinity; LocationModel
 * reads only address_components from it.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.GoogleAPI
{
    public class GResultModel
    {
        public List<AddressComponentsModel> address_components { get; set; }
        public string formatted_address { get; set; }
        public string name { get; set; }
        public string vicinity { get; set; }
    }
}

/*
 * Models a delivery location and derives a structured address from it. google_address looks up the
 * place id through GooglePlaceAPI.CapturarEndereco. place_address takes street, number,
 * neighborhood, city, state and postal code from that result's address components by type, and
 * adds unit_number as the complement. Neither property caches, so each read repeats the lookup.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System;
using System.Linq;
using UberEats.Api.Controller;
using UberEats.Api.Enums;
using UberEats.Api.Models.GoogleAPI;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class LocationModel
    {
        public string google_place_id { get; set; }
        public string unit_number { get; set; }

        /// <summary>
        /// StringEnumConverter reads and writes this value by its enum name.
        /// </summary>
        [JsonConverter(typeof(StringEnumConverter))]
        public LocationAddressType type { get; set; }
        public string street_address { get; set; }

        /// <summary>
        /// Null for a null or empty place id; otherwise CapturarEndereco is called again on every
        /// read. Newtonsoft serializes getter-only properties by default, so serializing this
        /// object also triggers the call.
        /// </summary>
        public GooglePlaceIDModel google_address
        {
            get
            {
                if (string.IsNullOrEmpty(google_place_id))
                    return null;
                else
                    return GooglePlaceAPI.CapturarEndereco(google_place_id);
            }
        }
        public PlaceModel place_address
        {
            get
            {
                // An object is always returned; when there is no result or no component list,
                // every field stays null, complement included.
                PlaceModel place = new PlaceModel();
                // google_address is read again in each test here and in each of the six lookups
                // below, so one place_address read calls CapturarEndereco up to nine times.
                if(google_address != null && google_address.result != null && google_address.result.address_components != null)
                {
                    // Each lookup takes the first component whose types list contains the given
                    // string; every component's types must be non-null, or Contains throws.
                    var route = google_address.result.address_components.FirstOrDefault(w => w.types.Contains("route"));
                    if (route != null)
                        place.street = route.short_name;

                    // For example, a component with types ["street_number"] and short_name "100"
                    // sets street_number to "100".
                    var street_number = google_address.result.address_components.FirstOrDefault(w => w.types.Contains("street_number"));
                    if (street_number != null)
                        place.street_number = street_number.short_name;

                    // Neighborhood and city use long_name, while street, number, state and postal
                    // code use short_name.
                    var neighborhood = google_address.result.address_components.FirstOrDefault(w => w.types.Contains("sublocality_level_1"));
                    if (neighborhood != null)
                        place.neighborhood = neighborhood.long_name;

                    var city = google_address.result.address_components.FirstOrDefault(w => w.types.Contains("administrative_area_level_2"));
                    if (city != null)
                        place.city = city.long_name;

                    var state = google_address.result.address_components.FirstOrDefault(w => w.types.Contains("administrative_area_level_1"));
                    if (state != null)
                        place.state = state.short_name;

                    var postal_code = google_address.result.address_components.FirstOrDefault(w => w.types.Contains("postal_code"));
                    if (postal_code != null)
                        place.postal_code = postal_code.short_name;

                    place.complement = this.unit_number;
                }
                return place;
            }
        }
    }
}

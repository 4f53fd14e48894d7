using Newtonsoft.Json;
using RestSharp;
using System;
using UberEats.Api.Models.GoogleAPI;

namespace UberEats.Api.Controller
{
    /// <summary>
    /// Looks up a delivery address by the Google place id that an order's location carries (Place
    /// Details web service). BaseUrl and ApiKey are settings; no key is built in.
    /// </summary>
    public static class GooglePlaceAPI
    {
        public static string BaseUrl { get; set; } = "https://maps.googleapis.com";
        public static string ApiKey { get; set; }

        /// <summary>
        /// The place's details, with status and error_message as the service sent them; null when
        /// the service could not be reached or its answer is not JSON.
        /// </summary>
        public static GooglePlaceIDModel CapturarEndereco(string placeId)
        {
            try
            {
                var client = new RestClient(BaseUrl);
                var request = new RestRequest("maps/api/place/details/json", Method.GET);
                request.AddQueryParameter("place_id", placeId);
                request.AddQueryParameter("key", ApiKey ?? "");

                IRestResponse response = client.Execute(request);
                if (string.IsNullOrEmpty(response.Content))
                    return null;
                return JsonConvert.DeserializeObject<GooglePlaceIDModel>(response.Content);
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}

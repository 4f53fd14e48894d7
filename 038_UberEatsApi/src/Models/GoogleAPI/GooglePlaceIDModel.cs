/*
 * Place lookup response: status text, the result object and any error message.
 */
namespace UberEats.Api.Models.GoogleAPI
{
    public class GooglePlaceIDModel
    {
        public string status { get; set; }
        public GResultModel result { get; set; }
        public string error_message { get; set; }
    }
}

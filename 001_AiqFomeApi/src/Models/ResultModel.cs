/*
 * Outcome of each controller call: success flag, HTTP code and message, error text, and the raw
 * response body left as a string for callers to parse.
 */
using System.Net;

namespace AiqFome.Api.Models
{
    public class ResultModel
    {
        public bool Success { get; set; }
        public HttpStatusCode CodeHttp { get; set; }

        public string MessageHttp { get; set; }
        public string MessageException { get; set; }

        public string Data { get; set; }
    }
}

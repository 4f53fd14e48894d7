/*
 * Bundles a success flag, an HttpStatusCode, HTTP and exception message strings, and a payload
 * kept as a raw string rather than a typed object.
 */
using System.Net;

namespace UberEats.Api.Models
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

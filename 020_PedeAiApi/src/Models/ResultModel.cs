using System.Net;

namespace PedeAi.Api.Models
{
    /// <summary>
    /// Outcome of every ServiceController call: success flag, HTTP code and description, raw body
    /// in Data, and assembled error text.
    /// </summary>
    public class ResultModel
    {
        public bool Success { get; set; }
        public HttpStatusCode CodeHttp { get; set; }
        public string MessageHttp { get; set; }
        public string MessageException { get; set; }
        public string Data { get; set; }
    }
}

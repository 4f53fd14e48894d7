using System.Net;

namespace QuadeRix.Api.Models
{
    /// <summary>
    /// Generic wrapper for responses whose payload sits under a "data" field; the lowercase name
    /// matches that JSON key.
    /// </summary>
    public class ResultDataModel<T>
    {
        public T data { set; get; }
    }

    /// <summary>
    /// Failures are reported here and not thrown. Data holds the raw response body even when
    /// Success is false.
    /// </summary>
    public class ResultModel
    {
        public bool Success { get; set; }
        //Result do StatusCode
        public HttpStatusCode CodeHttp { get; set; }

        //Result do StatusDescription
        public string MessageHttp { get; set; }

        //Exceptions
        public string MessageException { get; set; }

        //Result do Content
        public string Data { get; set; }
    }
}

/*
 * Reports a call's outcome: the Sucess flag, HTTP code and message, exception text, and data kept
 * as a string.
 */
namespace IFood.API.Models
{
    public class ResultModel
    {
        public bool Sucess { get; set; }
        public string CodeHttp { get; set; }
        public string MessageHttp { get; set; }
        public string MessageException { get; set; }
        public string Data { get; set; }
    }
}

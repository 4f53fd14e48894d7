/*
 * Checks that a string parses as a JSON object; arrays, plain values, null or malformed text
 * return false.
 */
using Newtonsoft.Json.Linq;

namespace QuadeRix.Api
{
    public static class Utils
    {
        public static bool JsonIsValid(string json)
        {
            try
            {
                JObject.Parse(json);
                return true;
            }
            catch
            {
                return false;
            }
        }
    }
}

/*
 * Refit test client that fetches Stack Overflow questions from a fixed route.
 */
using Refit;
using System.Net.Http;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Tests
{
    public interface IStackOverflowApi
    {
        /// <summary>
        /// The query string is fixed in the route, so the call takes no parameters and returns the
        /// response unparsed.
        /// </summary>
        [Headers("Accept: */*",
            "Accept: application/json",
            "Accept-Encoding: gzip,deflate")]
        [Get("/2.3/questions?order=desc&sort=activity&site=stackoverflow")]
        Task<HttpResponseMessage> GetQuestionsAsync();
    }
}

/*
 * Refit client that posts an untyped body to the token endpoint and returns the raw, unparsed HTTP
 * response.
 */
using Refit;
using System.Net.Http;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    public interface IAuthApi
    {
        [Post("/softauth/authentication/token")]
        Task<HttpResponseMessage> GetTokenAsync([Body] object requestBody);
    }
}

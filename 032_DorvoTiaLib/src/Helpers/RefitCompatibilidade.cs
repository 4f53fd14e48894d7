using Refit;

namespace DorvoTia.Lib
{
    /// <summary>
    /// The services read response.Error?.Content, written for Refit versions whose
    /// IApiResponse.Error was an ApiException; in Refit 16 it is the ApiExceptionBase, and the body
    /// stays on ApiException.
    /// </summary>
    public static class ApiExceptionBaseExtensions
    {
        extension(ApiExceptionBase erro)
        {
            public string Content => (erro as ApiException)?.Content;
        }
    }
}

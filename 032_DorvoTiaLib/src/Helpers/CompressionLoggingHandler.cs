using System;
using System.Linq;
using System.Net.Http;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using DorvoTia.Lib.Log;
using Refit;

namespace DorvoTia.Lib.Helpers
{
    /// <summary>
    /// The library's request and response logging: for a client method marked [Loggable], writes
    /// the request body to the log and the (already decompressed) answer through
    /// Logger.GravarResposta, with the route as provider.
    /// </summary>
    public class CompressionLoggingHandler : DelegatingHandler
    {
        public CompressionLoggingHandler(HttpMessageHandler innerHandler) : base(innerHandler)
        {
        }

        protected override async Task<HttpResponseMessage> SendAsync(HttpRequestMessage request, CancellationToken cancellationToken)
        {
            var loggable = GetLoggable(request);
            if (loggable?.LogRequest == true && request.Content != null)
                Logger.GravarLog(null, request.RequestUri + "\n" + await request.Content.ReadAsStringAsync().ConfigureAwait(false));

            var response = await base.SendAsync(request, cancellationToken).ConfigureAwait(false);

            if (loggable?.LogResponse == true && response.Content != null)
            {
                await response.Content.LoadIntoBufferAsync().ConfigureAwait(false);
                Logger.GravarResposta(await response.Content.ReadAsStringAsync().ConfigureAwait(false), request.RequestUri.AbsolutePath);
            }
            return response;
        }

        private static LoggableAttribute GetLoggable(HttpRequestMessage request)
        {
            if (!request.Properties.TryGetValue(HttpRequestMessageOptions.InterfaceType, out var tipo) ||
                !request.Properties.TryGetValue(HttpRequestMessageOptions.MethodName, out var nome))
                return null;
            return (tipo as Type)?.GetMethods().Where(m => m.Name == nome as string)
                .Select(m => m.GetCustomAttribute<LoggableAttribute>()).FirstOrDefault(a => a != null);
        }
    }
}

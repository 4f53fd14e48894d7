using System;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Threading;
using System.Threading.Tasks;
using DorvoTia.Lib.Services;
using Newtonsoft.Json;
using Refit;

namespace DorvoTia.Lib.Helpers
{
    /// <summary>
    /// Builds the Refit clients of the v2 API: base address, timeout, gzip/deflate answers,
    /// Newtonsoft.Json (the models carry JsonProperty names) and the bearer token of the AuthService.
    /// </summary>
    public static class RefitHelper
    {
        public static T CreateClient<T>(string url, AuthService authService, TimeSpan timeout)
        {
            var httpClientHandler = new HttpClientHandler
            {
                AutomaticDecompression = DecompressionMethods.GZip | DecompressionMethods.Deflate
            };
            var client = new HttpClient(new BearerTokenHandler(authService, new CompressionLoggingHandler(httpClientHandler)))
            {
                BaseAddress = new Uri(url),
                Timeout = timeout
            };
            return RestService.For<T>(client, CreateRefitSettings());
        }

        public static RefitSettings CreateRefitSettings()
        {
            return new RefitSettings(new NewtonsoftJsonContentSerializer(new JsonSerializerSettings
            {
                NullValueHandling = NullValueHandling.Ignore
            }));
        }

        /// <summary>
        /// Sends the AuthService's token as "Authorization: Bearer"; a token past its expiry is
        /// renewed first, and an answer 401 (token expired on the server) signs in again and repeats
        /// the request once.
        /// </summary>
        private class BearerTokenHandler : DelegatingHandler
        {
            private readonly AuthService _authService;

            public BearerTokenHandler(AuthService authService, HttpMessageHandler innerHandler) : base(innerHandler)
            {
                _authService = authService;
            }

            protected override async Task<HttpResponseMessage> SendAsync(HttpRequestMessage request, CancellationToken cancellationToken)
            {
                if (_authService == null)
                    return await base.SendAsync(request, cancellationToken).ConfigureAwait(false);

                if (_authService.TokenExpirado)
                    await _authService.AuthenticateAsync().ConfigureAwait(false);
                request.Headers.Authorization = new AuthenticationHeaderValue("Bearer", _authService.GetAccessToken());
                var response = await base.SendAsync(request, cancellationToken).ConfigureAwait(false);
                if (response.StatusCode != HttpStatusCode.Unauthorized)
                    return response;

                if (await _authService.AuthenticateAsync().ConfigureAwait(false) == null)
                    return response;
                response.Dispose();
                request.Headers.Authorization = new AuthenticationHeaderValue("Bearer", _authService.GetAccessToken());
                return await base.SendAsync(request, cancellationToken).ConfigureAwait(false);
            }
        }
    }
}

using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Configurations;
using DorvoTia.Lib.Helpers;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Models;
using Newtonsoft.Json.Linq;
using Refit;

namespace DorvoTia.Lib.Services
{
    /// <summary>
    /// Signs the device in (client credentials of the configuration, header device_id) at
    /// /softauth/authentication/token and keeps the token the clients send; the answer is the API's envelope with the token in "data".
    /// </summary>
    public class AuthService : IAuthService, ITokenProvider
    {
        private readonly ApiConfiguration _config;
        private TokenResponseModel _token;

        public event EventHandler TokenChanged;

        public AuthService(ApiConfiguration config)
        {
            _config = config;
        }

        /// <summary>Null when the sign-in is refused or fails (logged).</summary>
        public async Task<TokenResponseModel> AuthenticateAsync()
        {
            try
            {
                var client = new HttpClient { BaseAddress = new Uri(_config.Url) };
                client.DefaultRequestHeaders.TryAddWithoutValidation("device_id", _config.DeviceID);
                var api = RestService.For<IAuthApi>(client, RefitHelper.CreateRefitSettings());
                // Form fields, as the endpoint takes them (HttpContent is sent as it is).
                var response = await api.GetTokenAsync(new FormUrlEncodedContent(new Dictionary<string, string>
                {
                    ["grant_type"] = "client_credentials",
                    ["client_id"] = _config.ClientID,
                    ["client_secret"] = _config.SecretID
                })).ConfigureAwait(false);
                var conteudo = await response.Content.ReadAsStringAsync().ConfigureAwait(false);
                if (!response.IsSuccessStatusCode)
                {
                    Logger.GravarLog(null, $"Erro ao autenticar: {(int)response.StatusCode} {conteudo}", true);
                    return null;
                }

                // Code 1 carries the token; others (e.g. 64, device not linked) the reason.
                var token = (JObject.Parse(conteudo)["data"] as JObject)?.ToObject<TokenResponseModel>();
                if (string.IsNullOrEmpty(token?.AccessToken))
                {
                    Logger.GravarLog(null, $"Erro ao autenticar: {conteudo}", true);
                    return null;
                }
                SetToken(token);
                return token;
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        /// <summary>A token handed in from outside; its lifetime is unknown, so only a 401 renews it.</summary>
        public void SetAccessToken(string accessToken)
        {
            SetToken(new TokenResponseModel { AccessToken = accessToken });
        }

        public string GetAccessToken() => _token?.AccessToken;

        /// <summary>No token yet, or one whose expires_in has run out.</summary>
        public bool TokenExpirado => _token == null || (_token.expires_in > 0 && _token.TokenExpiryDateTime <= DateTime.Now);

        private void SetToken(TokenResponseModel token)
        {
            _token = token;
            TokenChanged?.Invoke(this, EventArgs.Empty);
        }
    }
}

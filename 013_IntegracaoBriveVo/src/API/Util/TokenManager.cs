/*
 * Instance wrapper over the static token state in WebController. UpdateToken stores the token and
 * its expiry, pushes them to WebController, then raises the static TokenChangedIntegracao event so
 * subscribers can save them. WebController calls UpdateToken after it fetches a new token. The
 * getters read from WebController, which returns empty or DateTime.MinValue once the token counts
 * as expired.
 */
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using System;

namespace IntegracaoBriveVo.API.Util
{
    public class TokenManager
    {
        /// <summary>
        /// Static, so all instances share one copy, overwritten on every get and set.
        /// </summary>
        private static string _token = string.Empty;

        private static DateTime _tokenValidade = DateTime.MinValue;
        public delegate void TokenChangedDelegate(string newToken, DateTime tokenValidade);
        /// <summary>
        /// Static event: a subscriber attaches once for all instances and stays attached until
        /// removed.
        /// </summary>
        public static event TokenChangedDelegate TokenChangedIntegracao;

        public void UpdateToken(string newToken, DateTime tokenValidade)
        {
            _token = newToken;
            _tokenValidade = tokenValidade;

            // Set no WebController
            SetToken(_token, _tokenValidade);

            // Callback do que Gravar no SEU Model
            OnTokenChanged(_token, _tokenValidade);
        }

        protected void OnTokenChanged(string newToken, DateTime tokenValidade)
        {
            TokenChangedIntegracao?.Invoke(newToken, tokenValidade);
        }

        public string GetToken()
        {
            // Once WebController treats the token as expired, this gets string.Empty instead of
            // the old token and caches it in _token.
            _token = WebController.ReturnToken();
            return _token;
        }

        public DateTime GetTokenValidade()
        {
            _tokenValidade = WebController.ReturnTokenValidade();
            return _tokenValidade;
        }

        public void SetToken(string token, DateTime tokenValidade)
        {
            _token = token;
            _tokenValidade = tokenValidade;
            WebController.SetToken(_token, _tokenValidade);
            
        }
    }
}

/*
 * Static wrapper around one shared TokenManager. The static constructor creates that manager and
 * subscribes to its TokenChangedIntegracao event, raising TokenChangedApiManager on each change.
 * GetToken and GetTokenValidade read through to the shared manager on every call and store the
 * result in static fields, and SetToken pushes a new token and expiry into it.
 */
using IntegracaoBriveVo.API;
using System;

namespace CalraRio.ApiManager.Util
{
    public class TokenManagerApiManager
    {
        private static IntegracaoBriveVo.API.Util.TokenManager _tokenManager;

        public delegate void TokenChangedDelegate(string newToken, DateTime tokenValidade);
        public static event TokenChangedDelegate TokenChangedApiManager;

        private static string _token = string.Empty;
        private static DateTime _tokenValidade = DateTime.MinValue;

        static TokenManagerApiManager()
        {
            _tokenManager = new IntegracaoBriveVo.API.Util.TokenManager();

            IntegracaoBriveVo.API.Util.TokenManager.TokenChangedIntegracao += new IntegracaoBriveVo.API.Util.TokenManager.TokenChangedDelegate(delegate (string sender, DateTime e)
            {
                // The handler ignores the event's arguments and rereads the token and expiry from
                // the wrapped manager.
                string token = _tokenManager.GetToken();
                DateTime tokenValidade = _tokenManager.GetTokenValidade();

                TokenChangedApiManager?.Invoke(token, tokenValidade);
            });
        }

        public static string GetToken()
        {
            _token = _tokenManager.GetToken();
            return _token;
        }

        public static DateTime GetTokenValidade()
        {
            _tokenValidade = _tokenManager.GetTokenValidade();
            return _tokenValidade;
        }

        /// <summary>
        /// An instance method, though it only writes static state shared by all callers.
        /// </summary>
        public void SetToken(string token, DateTime tokenValidade)
        {
            _token = token;
            _tokenValidade = tokenValidade;

            _tokenManager.SetToken(_token, _tokenValidade);
        }
    }
}

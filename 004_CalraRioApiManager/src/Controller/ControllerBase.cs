/*
 * Holds the process-wide connection profile and timeout in static fields and turns them into a
 * ConfigModel on each GetConfig call. SetConfig must run before GetConfig, since ParseConfig reads
 * the stored profile's URL.
 */
using IntegracaoBriveVo.Models;
using CalraRio.ApiManager.Model;
using System;

namespace CalraRio.ApiManager.Controller
{
    public class ControllerBase
    {
        protected static ConfigBriveVo _configBrivevo;
        private static ConfigModel _configModel;
        private static int _timeout;

        public static void SetTimeout(int timeout)
        {
            _timeout = timeout;
        }

        public static void SetConfig(ConfigBriveVo config)
        {
            _configBrivevo = config;
        }

        public static ConfigModel GetConfig()
        {
            return ParseConfig(_configBrivevo);
        }

        /// <summary>
        /// Replaces the shared _configModel on every call, and reads _timeout at that moment, so
        /// SetTimeout must come before the configs it should affect.
        /// </summary>
        protected static ConfigModel ParseConfig(ConfigBriveVo model)
        {
            _configModel = new ConfigModel();

            // Whatever precedes the first "softauth" gets "softauth" appended: "abc/softauth/x"
            // gives "abc/softauth", and a URL without the word gets it added to its whole text.
            string url = model.URL.ToString().Split(new string[] { "softauth" }, StringSplitOptions.None)[0];
            _configModel.StoreUrl = string.Format("{0}softauth", url);

            _configModel.ClientID = model.ClientID;
            _configModel.DeviceID = model.DeviceID;
            // The stored timeout is multiplied by 1000: SetTimeout(30) gives Timeout 30000.
            _configModel.Timeout = _timeout * 1000;
            _configModel.LojaSelecionada = model.Empresa;
            _configModel.ClientSecret = model.SecretID;
            return _configModel;
        }
    }
}

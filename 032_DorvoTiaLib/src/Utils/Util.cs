using System;
using System.Linq;
using System.Reflection;
using DorvoTia.Lib.Helpers.Conversions.Util;
using Mireria.Configuracao;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Util;
using Refit;

namespace DorvoTia.Lib.Utils
{
    public static class Util
    {
        /// <summary>
        /// The route of a client method (from its Refit attribute), for the log messages; the
        /// method name itself when it has none.
        /// </summary>
        public static string GetEndpointFromInterface<T>(string methodName)
        {
            var metodo = typeof(T).GetMethods().FirstOrDefault(m => m.Name == methodName);
            var rota = metodo?.GetCustomAttribute<HttpMethodAttribute>();
            return rota != null ? rota.Method + " " + rota.Path : methodName;
        }

        /// <summary>
        /// Name of the local seller whose BriveVoUsuarioID is the store user id; empty when the id
        /// is empty or nobody has it.
        /// </summary>
        public static string GetUsuarioNomeByMireriaId(string idUsuario)
        {
            if (string.IsNullOrEmpty(idUsuario))
                return string.Empty;

            var controle = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var usuario = controle.BuscarByField("BriveVoUsuarioID", idUsuario.ToIntSafe()).FirstOrDefault();
            return usuario?.Nome ?? string.Empty;
        }
    }

    public static class ConfigLoader
    {
        /// <summary>Rereads the program's stored settings (e.g. BRIVEVO_GravarLogs).</summary>
        public static void LoadConfig()
        {
            new MireriaConfig().Reload();
        }
    }
}

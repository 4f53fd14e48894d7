/*
 * Reads a JSON file's full text from disk and passes it to ApiConfiguration.LoadFromJson,
 * returning the configuration that call builds.
 */
using System.IO;


using DorvoTia.Lib.Configurations;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Utils;

using Mireria.Configuracao;

namespace DorvoTia.Lib.Helpers
{
    public static class ConfigurationHelper
    {
        public static ApiConfiguration LoadConfiguration(string jsonFilePath)
        {
            var jsonContent = File.ReadAllText(jsonFilePath);
            return ApiConfiguration.LoadFromJson(jsonContent);
        }

        
    }
}

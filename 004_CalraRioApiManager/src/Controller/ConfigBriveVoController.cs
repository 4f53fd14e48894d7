/*
 * Reads, upserts and deletes connection profiles by rewriting the whole stored list. Every change
 * loads the list through GetConfig, edits it in memory, and writes all of it back through
 * SaveConfig.
 */
using Newtonsoft.Json;
using CalraRio.ApiManager.Model;
using Mireria.Configuracao;
using IntegracaoBriveVo.Controller;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CalraRio.ApiManager.Controller
{
    /// <summary>
    /// Keeps the list of connection profiles stored in MireriaConfig.BRIVEVO_Config as one
    /// JSON array, with at most one profile per ClientID.
    /// </summary>
    public class ConfigBriveVoController
    {

        /// <summary>
        /// Missing, empty or unreadable stored text comes back as an empty list rather than an
        /// exception.
        /// </summary>
        public static List<ConfigBriveVo> GetConfig()
        {
            return DeserializeConfig(MireriaConfig.BRIVEVO_Config);
        }

        /// <summary>
        /// Upsert keyed on ClientID: any entry with the same ClientID is dropped first and the new
        /// one is appended, so replacing a profile moves it to the end of the list.
        /// </summary>
        public static bool Add(ConfigBriveVo config)
        {
            var configuracoes = GetConfig();
            var configAtual = configuracoes.Where(e => e.ClientID == config.ClientID).FirstOrDefault();

            if (configAtual != null)
                configuracoes.Remove(configAtual);

            configuracoes.Add(config);

            return SaveConfig(configuracoes);
        }

        /// <summary>
        /// Matches on ClientID alone; the list is saved again even when nothing matched.
        /// </summary>
        public static bool Remove(ConfigBriveVo config)
        {
            var configuracoes = GetConfig();
            var configAtual = configuracoes.Where(e => e.ClientID == config.ClientID).FirstOrDefault();

            if (configAtual != null)
                configuracoes.Remove(configAtual);

            return SaveConfig(configuracoes);
        }

        /// <summary>
        /// Always returns true; if serialization fails, null is written to the setting.
        /// </summary>
        public static bool SaveConfig(List<ConfigBriveVo> configuracoes)
        {
            MireriaConfig.BRIVEVO_Config = SerializeConfig(configuracoes);
            return true;
        }

        private static List<ConfigBriveVo> DeserializeConfig(string content)
        {
            List<ConfigBriveVo> config = new List<ConfigBriveVo>();
            if (string.IsNullOrEmpty(content)) return config;
            try
            {
                config = (List<ConfigBriveVo>)JSONController.ConverterParaObjeto(content, config);
                return config;
            }
            catch (Exception)
            {
                // A parse failure yields an empty list, so the next Add or Remove overwrites the
                // unreadable text with only the entries it holds.
                return config;
            }
        }

        private static string SerializeConfig(List<ConfigBriveVo> configuracoes)
        {
            string content = null;
            // A null list stores null rather than an empty JSON array.
            if (configuracoes == null) return content;
            try
            {
                content = JSONController.ConverterParaJSON(configuracoes, false, false);
                return content;
            }
            catch (Exception)
            {
                return content;
            }
        }
    }
}

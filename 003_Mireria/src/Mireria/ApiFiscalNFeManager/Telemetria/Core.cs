/*
 * Reports NFC-e emission telemetry: successful sends with elapsed time, emission mode, rejection
 * errors, exceptions and a "NeverStop" analysis event. Each public method returns at once when
 * Webservice reports no internet connection. Otherwise it builds a Service carrying the
 * instrumentation key from Settings, a category, an event name, the company CNPJ, the app version
 * and the session id. It then attaches the shared properties from InsightsGetAdicionalProperties
 * and calls Send, or TrackException for exceptions. The class holds no state besides constants, so
 * the methods have no required call order.
 */
using ApiFiscalNFeManager;
using NFeManager.Integracao.Models;
using alrarel.insights.Controllers;
using Mireria.ApiFiscalNFeManager.Properties;
using Mireria.Configuracao;
using Mireria.DataManager.Modelo;
using GalbeVan;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mireria.ApiFiscalNFeManager.Telemetria
{
    public class Core
    {
        /// <summary>
        /// Text substituted into the "TipoEmissao={0}" event name, so the event reads e.g.
        /// "TipoEmissao=CONTINGENCIA".
        /// </summary>
        private const string CONTINGENCIA = "CONTINGENCIA";
        private const string NORMAL = "NORMAL";
        private const string CONTINGENCIA_ERRO = "CONTINGENCIA_ERRO";

        /// <summary>
        /// TelemetriaTipoEmissao maps each member by its name onto the constant of the same name;
        /// the numeric values are not used by this class.
        /// </summary>
        public enum EnumTelemetriaTipoEmissao
        {
            NORMAL = 1,
            CONTINGENCIA = 9,
            CONTINGENCIA_ERRO = 10,
        }

        /// <summary>
        /// Reports a successful NFC-e send; elapsedTime is sent as text under the "TempoDecorrido"
        /// key, so 1500 becomes "1500".
        /// </summary>
        public static void TelemetriaEnvioNFCe(string sessionId, Empresa empresa, long elapsedTime)
        {
            // Without a connection the event is dropped, not queued, so nothing is reported later
            // for this call.
            if (!Webservice.IsConnectedToInternet())
                return;

            var service = new Service(Settings.Default.Chave_Instrumentacao_Azure_Insighs)
            {
                Categoria = "EventosDeEnvioNFCe",
                NomeEvento = "EnvioNFCeSucesso",
                ChaveInstrumentacao = Settings.Default.Chave_Instrumentacao_Azure_Insighs,
                CNPJ = empresa.CNPJ,
                AppVersion = MireriaConfig.VersaoAplicativo,
                IDsessao = sessionId
            };
            var propriedadesAdicionais = InsightsGetAdicionalProperties(empresa);
            // Dictionary.Add throws on a duplicate key; "TempoDecorrido" is not among the three
            // shared keys, so it can be added to the fresh dictionary.
            propriedadesAdicionais.Add("TempoDecorrido", elapsedTime.ToString());
            service.PropriedadesAdicionais = propriedadesAdicionais;

            service.Send();
        }

        public static void TelemetriaEntradaNeverStop(string sessionId, Empresa empresa)
        {
            if (!Webservice.IsConnectedToInternet())
                return;

            var service = new Service(Settings.Default.Chave_Instrumentacao_Azure_Insighs)
            {
                Categoria = "EventosDeAnalise",
                NomeEvento = "NeverStop",
                ChaveInstrumentacao = Settings.Default.Chave_Instrumentacao_Azure_Insighs,
                CNPJ = empresa.CNPJ,
                AppVersion = MireriaConfig.VersaoAplicativo,
                IDsessao = sessionId
            };
            var propriedadesAdicionais = InsightsGetAdicionalProperties(empresa);
            service.PropriedadesAdicionais = propriedadesAdicionais;
            service.Send();
        }

        public static void TelemetriaTipoEmissao(string sessionId, Empresa empresa, EnumTelemetriaTipoEmissao tipo)
        {
            if (!Webservice.IsConnectedToInternet())
                return;

            var service = new Service(Settings.Default.Chave_Instrumentacao_Azure_Insighs)
            {
                Categoria = "EventosDeAnalise",
                NomeEvento = "TipoEmissao={0}",
                ChaveInstrumentacao = Settings.Default.Chave_Instrumentacao_Azure_Insighs,
                CNPJ = empresa.CNPJ,
                AppVersion = MireriaConfig.VersaoAplicativo,
                IDsessao = sessionId
            };

            // The placeholder in NomeEvento is replaced by the constant for the given mode, e.g.
            // NORMAL yields "TipoEmissao=NORMAL".
            switch (tipo)
            {
                case EnumTelemetriaTipoEmissao.CONTINGENCIA:
                    service.NomeEvento = string.Format(service.NomeEvento, CONTINGENCIA);
                    break;
                case EnumTelemetriaTipoEmissao.CONTINGENCIA_ERRO:
                    service.NomeEvento = string.Format(service.NomeEvento, CONTINGENCIA_ERRO);
                    break;
                case EnumTelemetriaTipoEmissao.NORMAL:
                    service.NomeEvento = string.Format(service.NomeEvento, NORMAL);
                    break;
            }

            var propriedadesAdicionais = InsightsGetAdicionalProperties(empresa);
            service.PropriedadesAdicionais = propriedadesAdicionais;
            service.Send();
        }

        /// <summary>
        /// Only the first entry of RetEventos.ListaErros is reported: its Codigo goes into the
        /// event name and its Descricao into MensagemCapturada.
        /// </summary>
        public static void TelemetriaErroEnvioNFCe(string sessionId, Empresa empresa, RetEventos RetEventos)
        {
            if (!Webservice.IsConnectedToInternet())
                return;
            var service = new Service(Settings.Default.Chave_Instrumentacao_Azure_Insighs)
            {
                Categoria = "EventosDeEnvioNFCe",
                NomeEvento = "ErroEmissao: " + RetEventos.ListaErros.FirstOrDefault().Codigo,
                MensagemCapturada = RetEventos.ListaErros.FirstOrDefault().Descricao,
                ChaveInstrumentacao = Settings.Default.Chave_Instrumentacao_Azure_Insighs,
                CNPJ = empresa.CNPJ,
                AppVersion = MireriaConfig.VersaoAplicativo,
                IDsessao = sessionId
            };

            var propriedadesAdicionais = InsightsGetAdicionalProperties(empresa);
            service.PropriedadesAdicionais = propriedadesAdicionais;
            service.Send();
        }

        /// <summary>
        /// Builds an InsightsModel with the same identification fields (key, version, CNPJ,
        /// session) that each Service instance receives.
        /// </summary>
        private static InsightsModel InsightsGetModel(string sessionId, Empresa empresa)
        {
            return new InsightsModel
            {
                ChaveInstrumentacao = Settings.Default.Chave_Instrumentacao_Azure_Insighs,
                AppVersion = MireriaConfig.VersaoAplicativo,
                CNPJ = empresa.CNPJ,
                IDsessao = sessionId
            };
        }

        /// <summary>
        /// Exceptions use the same category as send errors, with the fixed event name "ErroEmissao:
        /// Excecao" and ex.Message as the captured message.
        /// </summary>
        public static void InsightsEnviarExcecao(Exception ex, string sessionId, Empresa empresa)
        {
            if (!Webservice.IsConnectedToInternet())
                return;
            var service = new Service(Settings.Default.Chave_Instrumentacao_Azure_Insighs)
            {
                Categoria = "EventosDeEnvioNFCe",
                NomeEvento = "ErroEmissao: Excecao",
                ChaveInstrumentacao = Settings.Default.Chave_Instrumentacao_Azure_Insighs,
                CNPJ = empresa.CNPJ,
                AppVersion = MireriaConfig.VersaoAplicativo,
                IDsessao = sessionId,
                MensagemCapturada = ex.Message,
                PropriedadesAdicionais = InsightsGetAdicionalProperties(empresa)
            };
            // The exception object itself is passed to TrackException, unlike the other methods,
            // which call Send.
            service.TrackException(ex);
        }

        /// <summary>
        /// Returns a new dictionary on every call, so callers may add keys without affecting other
        /// events.
        /// </summary>
        private static Dictionary<string, string> InsightsGetAdicionalProperties(Empresa empresa)
        {
            // "Producao" is "True" only when NFCe_TipoAmbiente equals 1 and "False" for any other
            // value; "VersaoNFe" is always "4.00".
            var InsightsAdicionalProperties = new Dictionary<string, string>()
                {
                    { "VersaoNFe", "4.00" },
                    { "Producao", (MireriaConfig.NFCe_TipoAmbiente == 1).ToString() },
                    { "UF", empresa.UF }
                };
            return InsightsAdicionalProperties;

        }



    }
}

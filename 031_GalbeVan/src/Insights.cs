/*
 * Sends custom events, metrics and exceptions to Application Insights through one static
 * TelemetryClient that every call shares. Each public RegistrarEvento or RegistrarException
 * overload first reconfigures that client with the given key, the Windows user name and device
 * data read through WMI. It then builds a string property dictionary from fixed fields plus the
 * caller's extras, tracks the item, and starts a new thread that flushes the client. Because the
 * client and its Context are shared, values such as Component.Version or Session.Id set by one
 * call stay in place for later calls until they are overwritten.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Management;
using Microsoft.ApplicationInsights;

namespace GalbeVan
{
    public static class Insights
    {
        /// <summary>
        /// Process-wide client: every registration method changes its key and Context before
        /// tracking, so concurrent calls from different threads all write to this same object.
        /// </summary>
        static TelemetryClient _telemetry = new TelemetryClient();
        /// <summary>
        /// Runs on every registration, so the three WMI queries are repeated for each event. OEM
        /// and model fall back to a fixed placeholder text when WMI returns no row or a null
        /// property. For example, an empty Win32_ComputerSystem result makes FirstOrDefault return
        /// null, and the ?? branch is taken.
        /// </summary>
        private static void ConfigurarTelemetria(string ChaveInstrumentacao)
        {
            _telemetry.InstrumentationKey = ChaveInstrumentacao;
            _telemetry.Context.User.Id = Environment.UserName;
            string arquitetura = Environment.Is64BitOperatingSystem ?  "64bits" : "32bits";
            object OEM = new ManagementObjectSearcher("SELECT Manufacturer FROM Win32_ComputerSystem")
                        .Get()
                        .Cast<ManagementObject>()
                        .Select(x => x.GetPropertyValue("Manufacturer"))
                        .FirstOrDefault();
            object model = new ManagementObjectSearcher("SELECT Model FROM Win32_ComputerSystem")
                        .Get()
                        .Cast<ManagementObject>()
                        .Select(x => x.GetPropertyValue("Model"))
                        .FirstOrDefault();
            _telemetry.Context.Device.OemName = OEM?.ToString() ?? "Desconhecido";
            _telemetry.Context.Device.Model = model?.ToString() ?? "Desconhecido";
            _telemetry.Context.Device.OperatingSystem = GetWindowsFriendlyName() + " " + arquitetura;
            
        }

        /// <summary>
        /// Reads the OS caption from Win32_OperatingSystem. When no row or a null caption comes
        /// back, it falls back to the string form of Environment.OSVersion.
        /// </summary>
        private static string GetWindowsFriendlyName()
        {
            object resultado = new ManagementObjectSearcher("SELECT Caption FROM Win32_OperatingSystem")
                        .Get()
                        .Cast<ManagementObject>()
                        .Select(x => x.GetPropertyValue("Caption"))
                        .FirstOrDefault();
            return resultado?.ToString() ?? Environment.OSVersion.ToString();
        }

        /// <summary>
        /// Runs on the thread started by ThreadEnvioServidor. Flush pushes whatever the shared
        /// client has buffered, including items tracked by other calls, and then writes a console
        /// line.
        /// </summary>
        private static void EnviarParaServidor()
        {
            _telemetry.Flush();
            Console.WriteLine("[GalbeVan] - Enviado para o Servidor - Flush()");
        }

        /// <summary>
        /// Starts a new thread on each call and does not wait for it, so the caller returns before
        /// sending finishes. The thread is not marked as background, so it keeps the process alive
        /// until Flush returns.
        /// </summary>
        private static void ThreadEnvioServidor()
        {
            System.Threading.Thread t = new System.Threading.Thread(EnviarParaServidor);
            t.Start();
        }


        /// <summary>
        /// Older form that takes each field separately. Extras named AppVersion or Categoria are
        /// skipped, so the explicit arguments keep those keys. An extra named CNPJ makes
        /// Dictionary.Add throw ArgumentException before anything is tracked.
        /// </summary>
        [System.Obsolete("Será Substituída pelo método que possui parametro único")]
        public static void RegistrarEvento(string ChaveInstrumentacao, string AppVersion, string Categoria, string NomeEvento, string CNPJ, Dictionary<string, string> PropriedadesAdicionais = null)
        {
            ConfigurarTelemetria(ChaveInstrumentacao);
            var telemetriaProperties = new Dictionary<string, string>
            {
                { "AppVersion", AppVersion },
                { "CNPJ", CNPJ },
                {"Categoria", Categoria }
            };
           
            if (PropriedadesAdicionais != null)
            {
                foreach (var item in PropriedadesAdicionais)
                    if (item.Key != "AppVersion" && item.Key != "Categoria")
                        telemetriaProperties.Add(item.Key, item.Value);
            }
            _telemetry.Context.Component.Version = AppVersion;
            _telemetry.TrackEvent(NomeEvento, telemetriaProperties);
            ThreadEnvioServidor();
        }

        [System.Obsolete("Será Substituída pelo método que possui parametro único")]
        public static void RegistrarEvento(string ChaveInstrumentacao,string AppVersion,string Categoria,string NomeEvento, string MensagemCapturada, string CNPJ, Dictionary<string, string> PropriedadesAdicionais = null)
        {
            ConfigurarTelemetria(ChaveInstrumentacao);
            var telemetriaProperties = new Dictionary<string, string>
            {
                { "AppVersion", AppVersion },
                { "CNPJ", CNPJ },
                {"Categoria", Categoria },
                { "MensagemCapturada", MensagemCapturada },
            };
            if (PropriedadesAdicionais != null)
            {
                foreach (var item in PropriedadesAdicionais)
                    if (item.Key != "AppVersion" && item.Key != "MensagemCapturada" && item.Key != "Categoria")
                        telemetriaProperties.Add(item.Key, item.Value);
            }
            _telemetry.Context.Component.Version = AppVersion;
            _telemetry.TrackEvent(NomeEvento, telemetriaProperties);
            ThreadEnvioServidor();
        }

        /// <summary>
        /// Also adds Subcategoria, but the extras filter below does not skip that key. An extra
        /// named Subcategoria or CNPJ therefore makes Add throw ArgumentException.
        /// </summary>
        [System.Obsolete("Será Substituída pelo método que possui parametro único")]
        public static void RegistrarEvento(string ChaveInstrumentacao, string AppVersion, string Categoria, string Subcategoria, string NomeEvento, string MensagemCapturada, string CNPJ, Dictionary<string, string> PropriedadesAdicionais = null)
        {
            ConfigurarTelemetria(ChaveInstrumentacao);
            var telemetriaProperties = new Dictionary<string, string>
            {
                { "AppVersion", AppVersion },
                { "CNPJ", CNPJ },
                {"Categoria", Categoria },
                { "Subcategoria", Subcategoria },
                { "MensagemCapturada", MensagemCapturada }
            };
            if (PropriedadesAdicionais != null)
            {
                foreach (var item in PropriedadesAdicionais)
                    if (item.Key != "AppVersion" && item.Key != "MensagemCapturada" && item.Key != "Categoria")
                        telemetriaProperties.Add(item.Key, item.Value);
            }
            _telemetry.Context.Component.Version = AppVersion;
            _telemetry.TrackEvent(NomeEvento, telemetriaProperties);
            ThreadEnvioServidor();
        }

        /// <summary>
        /// Takes all event data in one InsightsModel. It sets the process-wide TLS protocol,
        /// returns silently when a required field is empty, and adds Subcategoria and
        /// MensagemCapturada only when they are non-empty. It then tracks the event, tracks one
        /// MetricTelemetry per Metricas entry, and starts the flush thread.
        /// </summary>
        public static void RegistrarEvento(InsightsModel dados)
        {
            // Force o protocolo TLS 1.2 se estiver disponível
            try
            {
                // SecurityProtocol is static, so this choice applies to every ServicePointManager
                // connection in the process, not only telemetry. If assigning Tls12 throws, Tls is
                // assigned instead.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;
            }
            catch (Exception)
            {
                // Se TLS 1.2 não estiver disponível, usa TLS 1.0
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls;
            }
            // Only these four fields are required, and NomeEvento is not among them. A missing one
            // drops the whole event with no exception and no console output.
            if (string.IsNullOrEmpty(dados.ChaveInstrumentacao)
                || string.IsNullOrEmpty(dados.CNPJ)
                || string.IsNullOrEmpty(dados.AppVersion)
                || string.IsNullOrEmpty(dados.Categoria))
            {
                return;
            }
            ConfigurarTelemetria(dados.ChaveInstrumentacao);
            var telemetriaProperties = new Dictionary<string, string>
            {
                { "AppVersion", dados.AppVersion },
                { "CNPJ", dados.CNPJ },
                {"Categoria", dados.Categoria }
            };
            if (!string.IsNullOrEmpty(dados.Subcategoria))
                telemetriaProperties.Add("Subcategoria", dados.Subcategoria);
            if (!string.IsNullOrEmpty(dados.MensagemCapturada))
                telemetriaProperties.Add("MensagemCapturada", dados.MensagemCapturada);
            // Extras pass the same filter as in the older overloads. An extra named CNPJ, or named
            // Subcategoria when that field was set above, makes Add throw ArgumentException.
            if (dados.PropriedadesAdicionais != null)
            {
                foreach (var item in dados.PropriedadesAdicionais)
                    if (item.Key != "AppVersion" && item.Key != "MensagemCapturada" && item.Key != "Categoria")
                        telemetriaProperties.Add(item.Key, item.Value);
            }
            _telemetry.Context.Component.Version = dados.AppVersion;
            // An empty IDsessao leaves the previous Session.Id on the shared context, so the event
            // carries whatever session an earlier call set.
            if (!string.IsNullOrEmpty(dados.IDsessao))
                _telemetry.Context.Session.Id = dados.IDsessao;
            Console.WriteLine("[GalbeVan] - ID Sessão:" + dados.IDsessao);
            _telemetry.TrackEvent(dados.NomeEvento, telemetriaProperties);
            Console.WriteLine("[GalbeVan] - Evento adicionado");

            // Each entry becomes its own MetricTelemetry, with the key as its name and the value
            // as its single measurement, and without the event's properties. For example,
            // {"tempo": 2.5} tracks one metric named tempo with value 2.5.
            if (dados.Metricas != null && dados.Metricas.Count > 0)
            {
                foreach (var itemMetric in dados.Metricas)
                {
                    var metricTelemetry = new Microsoft.ApplicationInsights.DataContracts.MetricTelemetry(itemMetric.Key, itemMetric.Value);
                    _telemetry.TrackMetric(metricTelemetry);
                    Console.WriteLine("[GalbeVan] - Métrica adicionada");
                }
            }
            ThreadEnvioServidor();
        }

        /// <summary>
        /// Older exception form: only AppVersion and the extras are sent as properties, and extras
        /// named AppVersion are skipped.
        /// </summary>
        [System.Obsolete("Será Substituída pelo método que possui parametro único")]
        public static void RegistrarException(string ChaveInstrumentacao, string AppVersion, Exception exception,Dictionary<string, string> PropriedadesAdicionais = null)
        {
            ConfigurarTelemetria(ChaveInstrumentacao);
            var telemetriaProperties = new Dictionary<string, string>
            {
                { "AppVersion", AppVersion }
            };
            if (PropriedadesAdicionais != null)
            {
                foreach (var item in PropriedadesAdicionais)
                    if(item.Key != "AppVersion")
                        telemetriaProperties.Add(item.Key, item.Value);
            }
            _telemetry.Context.Component.Version = AppVersion;
            _telemetry.TrackException(exception, telemetriaProperties);
            ThreadEnvioServidor();
        }

        /// <summary>
        /// Unlike RegistrarEvento(InsightsModel), this checks no required fields and does not touch
        /// the TLS setting. Because only AppVersion is filtered, an extra named CNPJ makes Add
        /// throw ArgumentException.
        /// </summary>
        public static void RegistrarException(InsightsModelException dados)
        {
            ConfigurarTelemetria(dados.ChaveInstrumentacao);
            var telemetriaProperties = new Dictionary<string, string>
            {
                { "AppVersion", dados.AppVersion },
                { "CNPJ", dados.CNPJ }
            };
            if (dados.PropriedadesAdicionais != null)
            {
                foreach (var item in dados.PropriedadesAdicionais)
                    if (item.Key != "AppVersion")
                        telemetriaProperties.Add(item.Key, item.Value);
            }
            _telemetry.Context.Component.Version = dados.AppVersion;
            // As with events, an empty IDsessao keeps whatever Session.Id an earlier call left on
            // the shared context.
            if (!string.IsNullOrEmpty(dados.IDsessao))
                _telemetry.Context.Session.Id = dados.IDsessao;
            _telemetry.TrackException(dados.exception, telemetriaProperties);
            ThreadEnvioServidor();
        }
        
    }
}

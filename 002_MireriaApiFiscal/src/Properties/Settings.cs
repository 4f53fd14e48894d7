namespace Mireria.ApiFiscal.Properties
{
    /// <summary>
    /// The part's own settings: the telemetry key the send dialog hands to GalbeVan.Insights
    /// (the empty key by default).
    /// </summary>
    internal sealed class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("00000000-0000-0000-0000-000000000000")]
        public string Chave_Instrumentacao_Azure_Insighs
        {
            get { return ((string)(this["Chave_Instrumentacao_Azure_Insighs"])); }
            set { this["Chave_Instrumentacao_Azure_Insighs"] = value; }
        }
    }
}

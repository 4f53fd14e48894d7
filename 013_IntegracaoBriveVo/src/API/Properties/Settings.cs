namespace IntegracaoBriveVo.API.Properties
{
    /// <summary>The library's settings: the text shown when the service answers HTTP 500.</summary>
    internal sealed class Settings : System.Configuration.ApplicationSettingsBase
    {
        private static readonly Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default { get { return defaultInstance; } }

        [System.Configuration.ApplicationScopedSetting]
        [System.Configuration.DefaultSettingValue("Erro interno no servidor. Tente novamente mais tarde.")]
        public string ErroInternoServidor { get { return (string)this["ErroInternoServidor"]; } }
    }
}

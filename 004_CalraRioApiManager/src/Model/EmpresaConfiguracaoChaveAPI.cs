/*
 * Holds one API key configuration of a company. Each property carries a Description attribute with
 * a snake_case key name.
 */
using System.ComponentModel;

namespace CalraRio.ApiManager.Model
{
    public class EmpresaConfiguracaoChaveAPI
    {
        [Description("id")]
        public int Id { get; set; }
        [Description("description")]
        public string Description { get; set; }
        [Description("type")]
        public string Type { get; set; }
        [Description("client_id")]
        public string ClientId { get; set; }
        [Description("client_secret")]
        public string ClientSecret { get; set; }
        /// <summary>
        /// Held as an int, not a bool.
        /// </summary>
        [Description("ambiente_teste")]
        public int TestEnvironment { get; set; }
        [Description("softconnect_company_id")]
        public string SoftConnectCompanyId { get; set; }
        [Description("softconnect_device_id")]
        public string SoftConnectDeviceId { get; set; }
    }
}

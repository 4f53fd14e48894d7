/*
 * Holds the connection settings for the API: its URL, the secret, device and client identifiers,
 * the company and a folder for XML files.
 */
namespace CalraRio.ApiManager.Model
{
    public class ConfigBriveVo
    {
        /// <summary>
        /// URL da API
        /// </summary>
        public string URL { get; set; }
        public string SecretID { get; set; }
        public string DeviceID { get; set; }
        public string ClientID { get; set; }
        public string Device { get; set; }
        public string Empresa { get; set; }
        public string PastaXml { get; set; }
    }
}

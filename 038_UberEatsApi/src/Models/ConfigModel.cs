/*
 * Holds the client id, client secret, store id and the Homologacao flag as plain settable
 * properties.
 */
namespace UberEats.Api.Models
{
    public class ConfigModel
    {
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
        public string StoreId { get; set; }
        public bool Homologacao { get; set; }
    }
}

/*
 * Merchant id plus environment flag; true selects UrlHomologacao and its token.
 */
using PedeAi.Api.Enums;

namespace PedeAi.Api.Models
{
    public class ConfigModel
    {
        public string MerchantId { get; set; }
        public bool AmbienteHomologacao { get; set; }
    }
}

/*
 * Body for sending one message through a company's device; the controller serializes it as JSON
 * and posts it.
 */
namespace alrarel.softconnect.integration.api.Models
{
    public class RequisicaoMessage
    {
        public string CompanyId { get; set; }
        public string DeviceId { get; set; }
        public string Type { get; set; }
        public string Message { get; set; }
        public string Additional { get; set; }
    }
}

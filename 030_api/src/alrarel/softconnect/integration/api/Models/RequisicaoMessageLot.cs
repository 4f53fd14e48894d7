/*
 * Body for posting several messages through one device in one request, sharing company, device and
 * additional data.
 */
using System.Collections.Generic;

namespace alrarel.softconnect.integration.api.Models
{
    public class RequisicaoMessageLot
    {
        public string CompanyId { get; set; }
        public string DeviceId { get; set; }
        public List<string> Messages { get; set; }
        public string Additional { get; set; }
    }
}

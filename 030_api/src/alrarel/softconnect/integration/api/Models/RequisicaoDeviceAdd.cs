namespace alrarel.softconnect.integration.api.Models
{
    /// <summary>
    /// Body posted to /device/add.
    /// </summary>
    public class RequisicaoDeviceAdd
    {
        public string CompanyId { get; set; }
        public string Name { get; set; }
        public string Number { get; set; }
    }
}

namespace alrarel.softconnect.integration.api.Models
{
    /// <summary>
    /// A device as the gateway lists it; Situation holds a Device_Status description.
    /// </summary>
    public class DeviceModel
    {
        public string Id { get; set; }
        public string Situation { get; set; }
        public int Online { get; set; }
    }
}

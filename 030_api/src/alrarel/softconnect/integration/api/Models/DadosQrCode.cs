namespace alrarel.softconnect.integration.api.Models
{
    /// <summary>
    /// The pairing state of a device: the code to scan, or Authenticated once it is paired.
    /// </summary>
    public class DadosQrCode
    {
        public bool Authenticated { get; set; }
        public string QRCode { get; set; }
    }
}

namespace NFeManager.API.Models.Debug
{
    /// <summary>
    /// The digests kept in Pedido.NFCe_DigestValue (JSON): the one SEFAZ returned for the normal send and
    /// the one of the contingency request; Core.DeserializeDigetValueModel and Wrapper read it.
    /// </summary>
    public class DigestValueModel
    {
        public string Normal { get; set; }
        public string Contingencia { get; set; }
    }
}

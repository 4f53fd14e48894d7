namespace UberEats.Api.Helper
{
    /// <summary>
    /// Environment flag and private keys used to open the data the marketplace encrypts for this
    /// store (the customer's CPF). No key is built in: the program sets the RSA private key (XML
    /// form, RSA.ToXmlString(true)) of the app registered for each environment.
    /// </summary>
    public static class SecurityProcessKey
    {
        /// <summary>
        /// Set by every ServiceController constructor from ConfigModel.Homologacao; picks the key.
        /// </summary>
        public static bool ProcessoEmHomologacao { get; set; }
        public static string ChavePrivadaHomologacao { get; set; }
        public static string ChavePrivadaProducao { get; set; }
    }
}

namespace NorteNex.Integracao.API.Models.Enums
{
    /// <summary>
    /// Protocolo TLS das requisições. Os valores são os de System.Net.SecurityProtocolType,
    /// para onde ApiService os converte; None mantém o protocolo do processo.
    /// </summary>
    public enum TlsProtocol
    {
        None = 0,
        Tls = 192,
        Tls11 = 768,
        Tls12 = 3072
    }
}

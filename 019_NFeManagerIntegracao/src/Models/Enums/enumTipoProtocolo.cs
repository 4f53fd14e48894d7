using System.Net;

namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// Values are bit flags of SecurityProtocolType, so they can be combined as SSL3OrTLS is.
    /// TLS1_1 and TLS1_2 are written as the numbers 768 and 3072 instead of named
    /// SecurityProtocolType members. PADRAO is 0, which sets no protocol flag.
    /// </summary>
    public enum enumTipoProtocolo
    {
        /// <summary>
        /// Escolhe o tipo de segurança do serviço com base no do sistema operacional.
        /// </summary>
        PADRAO = 0,

        /// <summary>
        /// Especifica que o protocolo SSL 3.0 deve ser usado.
        /// </summary>
        SSL3 = (int)SecurityProtocolType.Ssl3,

        /// <summary>
        /// Especifica que segurança da camada de transporte (TLS) 1.0 deve ser usado.
        /// </summary>
        TLS = (int)SecurityProtocolType.Tls,

        /// <summary>
        /// Especifica que os protocolos Secure Sockets Layer (SSL) 3.0 ou TLS 1.0 podem ser usados.
        /// </summary>
        SSL3OrTLS = (int)(SecurityProtocolType.Ssl3 |
                    SecurityProtocolType.Tls),

        /// <summary>
        /// Especifica que o protocolo TLS 1.1 deve ser usado.
        /// </summary>
        TLS1_1 = 768,

        /// <summary>
        /// Especifica que o protocolo TLS 1.2 deve ser usado.
        /// </summary>
        TLS1_2 = 3072
    }
}

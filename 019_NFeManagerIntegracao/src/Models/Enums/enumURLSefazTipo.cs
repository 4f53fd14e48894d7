/*
 * Selects the kind of SEFAZ URL: 0 for consultation, 1 for QR code.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumURLSefazTipo
    {
        Consulta = 0,
        QRCode = 1
    }
}

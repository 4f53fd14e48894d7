/*
 * Two document kinds with explicit values 55 and 65; the default 0 matches neither.
 */
namespace NFeManager.Integracao.Models.Enums
{
    public enum enumDocFiscal
    {
        NFe = 55,
        NFCe = 65
    }
}

/*
 * Certificate source options, numbered 0, 1 and 2 in order.
 */
namespace NFeManager.Integracao.Models.Enums
{
    public enum enumCertificadoTipo
    {
        SubjectName,
        X509Certificate2,
        FilePFX
    }
}

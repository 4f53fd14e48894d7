/*
 * Two chassis states; REMARCADO is 0, so it is also the default value.
 */
namespace NFeManager.Integracao.Models.Enums
{
    public enum enumCondicaoChassiVIM
    {
        REMARCADO = 0,
        NORMAL = 1,
    }
}

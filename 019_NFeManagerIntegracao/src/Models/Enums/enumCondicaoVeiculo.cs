/*
 * Vehicle finish states numbered 1 to 3; the default 0 matches no member.
 */
namespace NFeManager.Integracao.Models.Enums
{
    public enum enumCondicaoVeiculo
    {
        ACABADO = 1,
        INACABADO = 2,
        SEMIACABADO = 3
    }
}

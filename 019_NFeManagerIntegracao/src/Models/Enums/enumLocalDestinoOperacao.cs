/*
 * Operation destination: 1 internal, 2 interstate, 3 abroad. Starting at 1 leaves the default
 * value 0 unnamed.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumLocalDestinoOperacao
    {
        [DescricaoEnumNF("Operação interna")]
        Destino1 = 1,
        [DescricaoEnumNF("Operação interestadual")]
        Destino2 = 2,
        [DescricaoEnumNF("Operação com exterior")]
        Destino3 = 3,
    }
}

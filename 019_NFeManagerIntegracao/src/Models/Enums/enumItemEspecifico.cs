/*
 * Plain values 0 to 4 naming the specific item groups, with no DescricaoEnumNF descriptions.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumItemEspecifico
    {
        VeiculosNovos = 0,
        Medicamentos = 1,
        Armamentos = 2,
        Combustiveis = 3,
        PapelImune = 4,
    }
}

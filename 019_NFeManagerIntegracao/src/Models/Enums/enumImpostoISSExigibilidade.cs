/*
 * Values 1 to 7 with DescricaoEnumNF labels, running from Exigível to two suspension cases: by
 * court decision (6) or by administrative process (7). No member sets Versao, and 0 is unnamed.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumImpostoISSExigibilidade
    {
        [DescricaoEnumNF("Exigível")]
        Item1 = 1,
        [DescricaoEnumNF("Não incidência")]
        Item2 = 2,
        [DescricaoEnumNF("Isenção")]
        Item3 = 3,
        [DescricaoEnumNF("Exportação")]
        Item4 = 4,
        [DescricaoEnumNF("Imunidade")]
        Item5 = 5,

        [DescricaoEnumNF("Exigibilidade Suspensa por Decisão Judicial")]
        Item6 = 6,
        [DescricaoEnumNF("Exigibilidade Suspensa por Processo Administrativo")]
        Item7 = 7,
    }
}

/*
 * Lists the ICMS origin codes for goods, 0 to 8, each with a DescricaoEnumNF text. Each explicit
 * value equals the code number its description cites. For example, the exceptions named in
 * Origem0's text point at Origem3, Origem4, Origem5 and Origem8.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumImpostosICMSOrigem
    {
        [DescricaoEnumNF("Nacional, exceto as indicadas no códigos 3, 4, 5 e 8")]
        Origem0 = 0,
        [DescricaoEnumNF("Estrangeira - Importação direta, exceto a indicada no código 6")]
        Origem1 = 1,
        [DescricaoEnumNF("Estrangeira - Adquirida no mercado interno, exceto a indicada no código 7")]
        Origem2 = 2,
        /// <summary>
        /// Origem5, Origem3 and Origem8 split national goods by import content: up to 40% is 5,
        /// over 40% up to 70% is 3, and over 70% is 8.
        /// </summary>
        [DescricaoEnumNF("Nacional, mercadoria ou bem com Conteúdo de Importação superior a 40% e inferior ou igual a 70%")]
        Origem3 = 3,
        [DescricaoEnumNF("Nacional, cuja produção tenha sido feita em conformidade com os processos produtivos básicos de que tratam as legislações citadas nos Ajustes")]
        Origem4 = 4,
        [DescricaoEnumNF("Nacional, mercadoria ou bem com Conteúdo de Importação inferior ou igual a 40%")]
        Origem5 = 5,
        [DescricaoEnumNF("Estrangeira - Importação direta, sem similar nacional, constante em lista da CAMEX e gás natural")]
        Origem6 = 6,
        [DescricaoEnumNF("Estrangeira - Adquirida no mercado interno, sem similar nacional, constante lista CAMEX e gás natural")]
        Origem7 = 7,
        [DescricaoEnumNF("Nacional, mercadoria ou bem com Conteúdo de Importação superior a 70%")]
        Origem8 = 8
    }
}

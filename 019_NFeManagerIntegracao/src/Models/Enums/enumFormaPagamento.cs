/*
 * Payment methods with gaps in the numbering: 1 to 5, 10 to 13, 15 to 20, 90 and 99, so casting 6
 * to 9 or 14 gives an unnamed value. Each member has a DescricaoEnumNF label, and each member name
 * carries the number rather than the method.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumFormaPagamento
    {
        [DescricaoEnumNF("Dinheiro")]
        Item1 = 1,
        [DescricaoEnumNF("Cheque")]
        Item2 = 2,
        [DescricaoEnumNF("Cartao de Credito")]
        Item3 = 3,
        [DescricaoEnumNF("Cartao de Debito")]
        Item4 = 4,
        [DescricaoEnumNF("Credito Loja")]
        Item5 = 5,
        [DescricaoEnumNF("Vale Alimentacao")]
        Item10 = 10,
        [DescricaoEnumNF("Vale Refeicao")]
        Item11 = 11,
        [DescricaoEnumNF("Vale Presente")]
        Item12 = 12,
        [DescricaoEnumNF("Vale Combustivel")]
        Item13 = 13,
        /// <summary>
        /// Item15 through Item20, plus Item90, are the members that set Versao = "4.00"; Item17 and
        /// Item20 are both PIX, and the second is labelled static.
        /// </summary>
        [DescricaoEnumNF("Boleto Bancario", Versao = "4.00")]
        Item15 = 15,
        [DescricaoEnumNF("Depósito Bancario", Versao = "4.00")]
        Item16 = 16,
        [DescricaoEnumNF("Pagamento Instantâneo (PIX)", Versao = "4.00")]
        Item17 = 17,
        [DescricaoEnumNF("Transferência bancária, Carteira Digital", Versao = "4.00")]
        Item18 = 18,
        [DescricaoEnumNF("Programa de fidelidade, Cashback, Crédito Virtual", Versao = "4.00")]
        Item19 = 19,
        [DescricaoEnumNF("Pagamento Instantâneo (PIX) - Estático", Versao = "4.00")]
        Item20 = 20,
        [DescricaoEnumNF("Sem pagamento", Versao = "4.00")]
        Item90 = 90,
        [DescricaoEnumNF("Duplicata Mercantil")]
        Item99 = 99,
    }
}

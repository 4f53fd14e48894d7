using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// Values are implicit 0, 1, 2. IndicadorPagamento2 carries Versao "3.10" on its description,
    /// unlike the other two.
    /// </summary>
    public enum enumIndicadorFormaPagamento
    {
        /// <summary>
        /// indicador de Pagamento: 
        /// <para>0- Pagamento à vista;</para> 
        /// </summary>
        [DescricaoEnumNF("Pagamento à vista")]
        IndicadorPagamento0,

        /// <summary>
        /// indicador de Pagamento:
        /// <para>1- Pagamento à prazo;</para> 
        /// </summary>
        [DescricaoEnumNF("Pagamento à prazo")]
        IndicadorPagamento1,

        /// <summary>
        /// indicador de Pagamento:
        /// <para>2- Outros.</para> 
        /// </summary>
        [DescricaoEnumNF("Outros", Versao = "3.10")]
        IndicadorPagamento2
    }
}

using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// <para>Tabela C01 - Modalidade dos fretes</para>
    /// <para>Tag NFE 1.00: ModFrete.FretePorContaDoEmitente</para>
    /// <para>Tag NFE 4.00: ModalidadeFrete</para>
    /// </summary>
    public enum enumModalidadeFrete
    {
        /// <summary>
        /// <para>Modalidade do frete = 0: Por conta do emitente</para>
        /// <para>Tag NFE 4.00: Contratação do Frete por conta do Remetente (CIF)</para>
        /// </summary>
        [DescricaoEnumNF("Por conta do emitente")]
        [DescricaoEnumNF("Contratação do Frete por conta do Remetente (CIF)", Versao = "4.00")]
        Item0,

        /// <summary>
        /// <para>Modalidade do frete = 1: Por conta do destinatário/remetente</para>
        /// <para>Tag NFE 4.00: Contratação do Frete por conta do Destinatário (FOB)</para>
        /// </summary>
        [DescricaoEnumNF("Por conta do destinatário/remetente")]
        [DescricaoEnumNF("Contratação do Frete por conta do Destinatário (FOB)", Versao = "4.00")]
        Item1,

        /// <summary>
        /// <para>Modalidade do frete = 2: Por conta de terceiros</para>
        /// <para>Tag NFE 4.00: Contratação do Frete por conta do Terceiros</para>
        /// </summary>
        [DescricaoEnumNF("Por conta de terceiros")]
        [DescricaoEnumNF("Contratação do Frete por conta do Terceiros", Versao = "4.00")]
        Item2,

        /// <summary>
        /// Transporte Próprio por conta do Remetente
        /// </summary>
        [DescricaoEnumNF("Transporte Próprio por conta do Remetente", Versao = "4.00")]
        Item3,

        /// <summary>
        /// Transporte Próprio por conta do Destinatário
        /// </summary>
        [DescricaoEnumNF("Transporte Próprio por conta do Destinatário", Versao = "4.00")]
        Item4,

        /// <summary>
        /// <para>Modalidade do frete = 9: Sem Frete</para>
        /// <para>Tag NFE 4.00: Sem Ocorrência de Transporte</para>
        /// </summary>
        [DescricaoEnumNF("Sem Frete")]
        [DescricaoEnumNF("Sem Ocorrência de Transporte", Versao = "4.00")]
        Item9 = 9
    }
}

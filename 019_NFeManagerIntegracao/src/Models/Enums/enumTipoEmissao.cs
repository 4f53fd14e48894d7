using System;
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// Emission type; each value equals the numeric suffix of the member name. Code 8 is absent, so
    /// values jump from 7 to 9, and 0 is not defined. Emissao3 is marked Obsolete, so any code
    /// referencing it gets a compiler warning, yet it stays defined so that value 3 still maps to a
    /// member. Removing it would leave value 3 without a name or description.
    /// </summary>
    public enum enumTipoEmissao
    {
        /// <summary>
        /// 1 - Emissão normal (não em contingência);
        /// </summary>
        [DescricaoEnumNF("Emissão normal (não em contingência)")]
        Emissao1 = 1,

        /// <summary>
        /// 2 - Contingência FS-IA, com impressão do DANFE em formulário de segurança;
        /// </summary>
        [DescricaoEnumNF("Contingência FS-IA, com impressão do DANFE em formulário de segurança")]
        Emissao2 = 2,

        /// <summary>
        /// <para> 3 - Contingência SCAN (Sistema de Contingência do Ambiente Nacional);
        /// (Desativado)</para>
        /// </summary>
        [DescricaoEnumNF("Contingência SCAN (Sistema de Contingência do Ambiente Nacional)")]
        [Obsolete("Serviço de Contingência SCAN foi desativado")]
        Emissao3 = 3,

        /// <summary>
        /// 4 - Contingência DPEC (Declaração Prévia da Emissão em Contingência);
        /// </summary>
        [DescricaoEnumNF("Contingência DPEC (Declaração Prévia da Emissão em Contingência)")]
        Emissao4 = 4,

        /// <summary>
        /// 5 - Contingência FS-DA, com impressão do DANFE em formulário de segurança;
        /// </summary>
        [DescricaoEnumNF("Contingência FS-DA, com impressão do DANFE em formulário de segurança")]
        Emissao5 = 5,

        /// <summary>
        /// 6 - Contingência SVC-AN (SEFAZ Virtual de Contingência do AN);
        /// </summary>
        [DescricaoEnumNF("Contingência SVC-AN (SEFAZ Virtual de Contingência do AN)")]
        Emissao6 = 6,

        /// <summary>
        /// 7 - Contingência SVC-RS (SEFAZ Virtual de Contingência do RS);
        /// </summary>
        [DescricaoEnumNF("Contingência SVC-RS (SEFAZ Virtual de Contingência do RS)")]
        Emissao7 = 7,

        /// <summary>
        /// 9 - Contingência off-line da NFC-e.
        /// </summary>
        [DescricaoEnumNF("Contingência off-line da NFC-e")]
        Emissao9 = 9
    }
}

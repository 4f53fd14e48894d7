namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// <para>Tabela 08 – Códigos de Situação Tributária correspondentes aos PIS e COFINS</para>
    /// <para>http://www.receita.fazenda.gov.br/publico/tabelas/CodSitTribPisCofins.htm</para>
    /// </summary>
    public enum enumImpostosPISCOFINS
    {

        // OPERAÇÃO TRIBUTÁVEL MONOFÁSICA
        // revenda de produtos
        // combustíveis derivados ou não de petróleo

        /// <summary>
        /// STI / STII - Operação Tributável em Cascata - PIS
        /// </summary>
        Trib01 = 1,

        /// <summary>
        /// STI / STII - Operação Tributável em Cascata - COFINS
        /// </summary>
        Trib02 = 2,

        /// <summary>
        /// STI / STII - Operação Tributável com Alíquota por Unidade de Medida de Produto - PIS
        /// </summary>
        Trib03 = 3,

        /// <summary>
        /// STI / STII - Operação Tributável com Alíquota por Unidade de Medida de Produto - COFINS
        /// </summary>
        Trib04 = 4,

        /// <summary>
        /// STI / STII - Operação Tributável Monofásica - Redução de Alíquota Zero – PIS (OPERAÇÃO TRIBUTÁVEL MONOFÁSICA – QUANTIDADE ZERO – PIS)
        /// </summary>
        Trib05 = 5,

        /// <summary>
        /// STI / STII - Operação Tributável Monofásica (Alíquota Concentrada por Unidade de Medida de Produto) (OPERAÇÃO TRIBUTÁVEL MONOFÁSICA – QUANTIDADE ZERO – COFINS)
        /// </summary>
        Trib06 = 6,

        /// <summary>
        /// STI / STII - Operação Tributável por Alíquota Diferenciada
        /// </summary>
        Trib07 = 7,

        /// <summary>
        /// STI / STII - Operação Tributável por Alíquota Básica - Prestação de Serviços de Telecomunicações (NT Simples Nacional)
        /// </summary>
        Trib08 = 8,

        /// <summary>
        /// STI / STII - Operação Tributável de ST PIS (NT - ST COMO DEBITAR PIS/COFINS QUANDO PRODUTO ISENTO)
        /// </summary>
        Trib09 = 9,

        /// <summary>
        /// OP Tributável Sem Incidência da Contribuição - PIS
        /// </summary>
        Trib49 = 49,

        /// <summary>
        /// OP Tributável com Alíquota Zero
        /// </summary>
        Trib50 = 50,

        /// <summary>
        /// OP Insenção da Contribuição
        /// </summary>
        Trib51 = 51,

        /// <summary>
        /// OP Não-Tributável
        /// </summary>
        Trib52 = 52,

        /// <summary>
        /// OP Suspensão da Contribuição
        /// </summary>
        Trib53 = 53,

        /// <summary>
        /// OP Tributável com Alíquota Diferenciada
        /// </summary>
        Trib54 = 54,

        /// <summary>
        /// OP Tributável com Alíquota por Unidade de Medida de Produto
        /// </summary>
        Trib55 = 55,

        /// <summary>
        /// OP Tributável Monofásica - Alíquota Zero
        /// </summary>
        Trib56 = 56,

        /// <summary>
        /// OP Tributável Por Subst. Tributária – Revendedor Como Consumidor - PIS
        /// </summary>
        Trib60 = 60,

        /// <summary>
        /// OP Tributável Por Subst. Tributária – Revendedor Como Consumidor - COFINS
        /// </summary>
        Trib61 = 61,

        /// <summary>
        /// OP Tributável Por Subst. Tributária – Revendedor Como Consumidor - PIS (QUANTIDADE ZERO)
        /// </summary>
        Trib62 = 62,

        /// <summary>
        /// OP Tributável Por Subst. Tributária – Revendedor Como Consumidor - COFINS (QUANTIDADE ZERO)
        /// </summary>
        Trib63 = 63,

        /// <summary>
        /// OP Tributável Monofásica - Alíquota Zero (Quantidade zero)
        /// </summary>
        Trib64 = 64,

        /// <summary>
        /// OP Tributável Monofásica - Redução de Alíquota Zero (Quantidade zero)
        /// </summary>
        Trib65 = 65,

        /// <summary>
        /// OP Tributável Por Subst. Tributária – Vendedor Optante Pelo Simples - PIS (QUANTIDADE ZERO)
        /// </summary>
        Trib66 = 66,

        /// <summary>
        /// OP Tributável Por Subst. Tributária – Vendedor Optante Pelo Simples - COFINS (QUANTIDADE ZERO)
        /// </summary>
        Trib67 = 67,

        // Operações de crédito
        // Código de Situação Tributária Específico – IPI

        // https://www.confaz.fazenda.gov.br/legislacao/convenios/2014/CV044_14
        // NOTA TÉCNICA 2013.004

        /// <summary>
        /// Crédito presumido - Operação de Aquisição a Alíquota Zero
        /// </summary>
        Trib70 = 70,

        /// <summary>
        /// Crédito presumido - Operação de Aquisição Isenta
        /// </summary>
        Trib71 = 71,

        /// <summary>
        /// Crédito presumido - Operação de Aquisição sem Incidência da Contribuição
        /// </summary>
        Trib72 = 72,

        /// <summary>
        /// Crédito presumido - Operação de Aquisição com Suspensão da Contribuição
        /// </summary>
        Trib73 = 73,

        /// <summary>
        /// Crédito presumido - Operação de Aquisição a Alíquota Zero (Quantidade zero)
        /// </summary>
        Trib74 = 74,

        /// <summary>
        /// Crédito presumido - Operação de Aquisição sem Incidência da Contribuição (Quantidade zero)
        /// </summary>
        Trib75 = 75,

        /// <summary>
        /// Crédito presumido - Outras Operações 
        /// </summary>
        Trib98 = 98,

        /// <summary>
        /// Outras Operações
        /// </summary>
        Trib99 = 99


    }
}

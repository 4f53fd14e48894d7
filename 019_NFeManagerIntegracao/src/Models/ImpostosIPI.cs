namespace NFeManager.Integracao.Models
{
    using Attributes;
    using Enums;

    /// <summary>
    /// Dados do IPI
    /// </summary>
    public class ImpostosIPI
    {
        /// <summary>
        /// O11 Código da situação tributária do IPI
        /// </summary>
        [CamposDoLayout("O", "CST", "3.10")]
        public enumImpostosIPI CST { get; set; }

        /// <summary>
        /// O02 Classe de enquadramento do IPI para Cigarros e Bebidas
        /// </summary>
        [CamposDoLayout("O", "clEnq", "3.10")]
        public string ClasseEnquadramento { get; set; }

        /// <summary>
        /// O03 CNPJ do produtor da mercadoria, quando diferente do emitente.
        /// Somente para os casos de exportação direta ou indireta
        /// </summary>
        [CamposDoLayout("O", "CNPJProd", "3.10")]
        public string CNPJProdutorExprotacao { get; set; }

        /// <summary>
        /// O04 Código do selo de controle IPI
        /// </summary>
        [CamposDoLayout("O", "cSelo", "3.10")]
        public string CodigoSelo { get; set; }

        /// <summary>
        /// O05 Quantidade de selo de controle
        /// </summary>
        [CamposDoLayout("O", "qSelo", "3.10")]
        public uint? QuantidadeSelo { get; set; }

        /// <summary>
        /// O06 Código de Enquadramento Legal do IPI
        /// Tabela a ser criada pela RFB
        /// </summary>
        [CamposDoLayout("O", "cEnq", "3.10")]
        public ushort CodigoEnquadramento { get; set; }

        /// <summary>
        /// O08 Valor da BC do IPI
        /// </summary>
        [CamposDoLayout("O", "vBC", "3.10")]
        public decimal BaseIPI { get; set; }

        /// <summary>
        /// O09 Alíquota do IPI
        /// </summary>
        [CamposDoLayout("O", "pIPI", "3.10")]
        public decimal AliquotaIPI { get; set; }

        /// <summary>
        /// O10 Valor do IPI
        /// </summary>
        [CamposDoLayout("O", "vIPI", "3.10")]
        public decimal ValorIPI { get; set; }

        /// <summary>
        /// O09 Quantidade Total na unidade padrão para tributação (somente para os produtos tributados por unidade).
        /// </summary>
        [CamposDoLayout("O", "qUnid", "3.10")]
        public decimal QuantidadeIPI { get; set; }

        /// <summary>
        /// O10 Valor por Unidade Tributável.
        /// </summary>
        [CamposDoLayout("O", "vUnid", "3.10")]
        public decimal ValorPorUnidadeIPI { get; set; }
    }
}

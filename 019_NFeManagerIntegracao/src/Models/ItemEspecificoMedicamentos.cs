namespace NFeManager.Integracao.Models
{
    using Enums;
    using NFeManager.Integracao.Models.Attributes;

    /// <summary>
    /// Este Grupo se destina a controlar as operações com medicamentos através de NF-e,
    /// interessando às indústrias farmacêuticas e às empresas de distribuição.
    ///
    ///Cabe ao CONTRIBUINTE realizar as pesquisas para obter as informações relativas,
    /// como exemplos: número ANVISA e Preço máximo que devem estar na NF-e.
    /// </summary>
    public class ItemEspecificoMedicamentos : Rastreavel
    {
        /// <summary>
        /// Maximum consumer price of the medicine; unlike NumeroAnvisa and MotivoIsencaoAnvisa it
        /// carries no layout attribute here. As a non-nullable decimal it reads as zero when never
        /// set, so an unset price and a zero price look the same.
        /// </summary>
        public decimal PrecoMaximoConsumidor { get; set; }

        /// <summary>
        /// Informar o número do registro ANVISA do produto ou ISENTO de registro.
        /// </summary>
        [DescricaoEnumNF("Número do Registro na ANVISA", Versao = "4.00")]
        public string NumeroAnvisa { get; set; }

        /// <summary>
        /// Informar o Motivo da isenção da ANVISA, somente se no campo nRegAnvisa for fornecido o texto “ISENTO”:
        /// Valor do Campo    Motivo da Isenção
        /// RDC N° 87/08      Resolução da Diretoria Colegiada N° 87/08
        /// RE N° 2858/05     Resolução Específica da ANVISA N° 2858/05
        /// ME N° 785/67      Medida Emergencial do Ministério da Saúde de 1967 e suas alterações.
        /// </summary>
        [DescricaoEnumNF("Motivo da isenção da ANVISA, caso o NumeroAnvisa seja informado 'ISENTO'", Versao = "4.00")]
        public string MotivoIsencaoAnvisa { get; set; }
    }
}

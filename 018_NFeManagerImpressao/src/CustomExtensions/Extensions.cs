using System;
using NFeManager.Integracao;
using NFeManager.Integracao.Commom;
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Impressao.CustomExtensions
{
    /// <summary>The text the DANFE prints for enum values and free text.</summary>
    public static class Extensions
    {
        /// <summary>The value's description on the documents (its DescricaoEnumNF), e.g. "Dinheiro" for a payment form.</summary>
        public static string DescricaoNF(this Enum valor) => valor.GetAttributeOfType<DescricaoEnumNF>().Name;

        /// <summary>The text without accents: 019's TextoExtensions.RemoverAcentos.</summary>
        public static string RemoverAcentos(this string texto) => TextoExtensions.RemoverAcentos(texto);
    }
}

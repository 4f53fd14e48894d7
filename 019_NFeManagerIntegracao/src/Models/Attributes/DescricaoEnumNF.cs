using System;
using System.Linq;

namespace NFeManager.Integracao.Models.Attributes
{
    /// <summary>
    /// The text that stands for an enum value (or a member) on the documents, e.g. the payment
    /// description written into xPag; read back with GetAttributeOfType.
    /// </summary>
    [AttributeUsage(AttributeTargets.Field | AttributeTargets.Property, AllowMultiple = true)]
    public class DescricaoEnumNF : Attribute
    {
        public DescricaoEnumNF(string name) { Name = name; }

        public string Name { get; }
        public string Versao { get; set; }
    }
}

namespace NFeManager.Integracao
{
    public static class AttributeExtensions
    {
        /// <summary>The attribute T on the enum value's field, or null when it has none.</summary>
        public static T GetAttributeOfType<T>(this Enum valor) where T : Attribute
        {
            var campo = valor.GetType().GetField(valor.ToString());
            return campo?.GetCustomAttributes(typeof(T), false).OfType<T>().FirstOrDefault();
        }
    }
}

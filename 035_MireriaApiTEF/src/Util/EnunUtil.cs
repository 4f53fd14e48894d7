using System;
using System.ComponentModel;
using System.Reflection;

namespace Mireria.Api.TEF.Util
{
    /// <summary>
    /// Reads the Description attribute of the SiTef tables' enum members, and finds a member by
    /// its description.
    /// </summary>
    static class EnunUtil
    {
        /// <summary>
        /// The member's Description, or its name when it has none.
        /// </summary>
        public static string GetEnumDescription(Enum valor)
        {
            FieldInfo campo = valor.GetType().GetField(valor.ToString());
            DescriptionAttribute descricao = campo == null ? null : campo.GetCustomAttribute<DescriptionAttribute>();
            return descricao == null ? valor.ToString() : descricao.Description;
        }

        /// <summary>
        /// The member whose Description (or name) is the given text, ignoring case; throws
        /// ArgumentException when none is.
        /// </summary>
        public static T GetEnumValueFromDescription<T>(string descricao)
        {
            foreach (FieldInfo campo in typeof(T).GetFields(BindingFlags.Public | BindingFlags.Static))
            {
                DescriptionAttribute atributo = campo.GetCustomAttribute<DescriptionAttribute>();
                if (string.Equals(atributo == null ? campo.Name : atributo.Description, descricao, StringComparison.OrdinalIgnoreCase))
                    return (T)campo.GetValue(null);
            }
            throw new ArgumentException(string.Format("{0} não é uma descrição de {1}", descricao, typeof(T).Name));
        }
    }
}

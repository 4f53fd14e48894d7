/*
 * Builds a list of TLS protocol choices, each pairing an enum member's Description text with the
 * member itself.
 */
using System;
using System.ComponentModel;
using System.Linq;

namespace AlsaRex.Enumerators
{
    class Enumerators
    {
        internal enum WSSecurityProtocolType
        {
            [Description("TLS1.0")]
            TLS1_0 = 192,
            [Description("TLS1.1")]
            TLS1_1 = 768,
            [Description("TLS1.2")]
            TLS1_2 = 3072,
        }

        internal static object WSSecurityProtocolTypeGetList()
        {

            // Each item holds Description and value, and is sorted by numeric value (192 < 768 <
            // 3072), giving TLS1.0, TLS1.1, TLS1.2. Every member needs a Description attribute,
            // otherwise reading .Description throws a NullReferenceException.
            return Enum.GetValues(typeof(WSSecurityProtocolType))
            .Cast<Enum>()
            .Select(value => new
            {
                (Attribute.GetCustomAttribute(value.GetType().GetField(value.ToString()), typeof(DescriptionAttribute)) as DescriptionAttribute).Description,
                value
            })
            .OrderBy(item => item.value)
            .ToList();
        }


    }
}

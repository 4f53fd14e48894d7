using System;
using System.ComponentModel;
using System.Linq;

namespace alrarel.softconnect.integration.api.Utils
{
    public class Enums
    {
        /// <summary>
        /// A device's state; the description is the gateway's "situation" text.
        /// </summary>
        public enum Device_Status
        {
            [Description("waiting")]
            WAITING,
            [Description("ready")]
            READY,
            [Description("online")]
            ONLINE,
            [Description("offline")]
            OFFLINE,
        }

        /// <summary>
        /// The value's Description attribute, or its name where it has none.
        /// </summary>
        public static string GetEnumDescription(Enum value)
        {
            var atributo = value.GetType().GetField(value.ToString())
                                .GetCustomAttributes(typeof(DescriptionAttribute), false)
                                .Cast<DescriptionAttribute>().FirstOrDefault();
            return atributo == null ? value.ToString() : atributo.Description;
        }
    }
}

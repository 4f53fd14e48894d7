/*
 * Order statuses; GetEnumDescription returns the Description text for three members and the name
 * for CREATED.
 */
using System.ComponentModel;

namespace UberEats.Api.Enums
{
    public enum StatusPedido
    {
        CREATED,
        [Description("accept_pos_order")]
        ACCEPTED,
        [Description("deny_pos_order")]
        DENIED,
        [Description("cancel")]
        CANCELED
    }
}

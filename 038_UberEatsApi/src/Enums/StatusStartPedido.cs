/*
 * Order actions for SetOrderStatus; each Description becomes the request path's final segment.
 */
using System.ComponentModel;

namespace UberEats.Api.Enums
{
    public enum StatusStartPedido
    {
        [Description("accept_pos_order")]
        ACCEPTED_POS_SAVE,

        [Description("cancel")]
        CANCEL
    }
}

/*
 * Order actions whose Description attributes hold camelCase action strings, such as readyToPickup
 * for READY_TO_PICKUP. Code that reads the Description gets that text rather than the member name.
 */
using System.ComponentModel;

namespace IFood.API.Enums
{
    // Respeitando a Nomenclatura do IFood
    public enum StatusOrderEdit
    {
        [Description("confirm")]
        CONFIRM,

        [Description("readyToPickup")]
        READY_TO_PICKUP,

        [Description("dispatch")]
        DISPATCH,

        [Description("requestCancellation")]
        REQUEST_CANCELATION,

        [Description("acceptCancellation")]
        ACCEPT_CANCELATION,

        [Description("denyCancellation")]
        DENNY_CANCELATION
    }
}

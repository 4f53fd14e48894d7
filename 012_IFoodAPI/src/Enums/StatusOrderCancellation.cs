/*
 * A single cancellation status whose Description holds the camelCase text requestCancellation.
 */
using System.ComponentModel;

namespace IFood.API.Enums
{
    public enum StatusOrderCancellation
    {
        [Description("requestCancellation")]
        REQUEST_CANCELATION
    }
}

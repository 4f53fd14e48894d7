/*
 * Order lifecycle states: created, accepted, denied, finished or canceled.
 */
namespace UberEats.Api.Enums
{
    public enum OrderState
    {
        CREATED, ACCEPTED, DENIED, FINISHED, CANCELED
    }
}

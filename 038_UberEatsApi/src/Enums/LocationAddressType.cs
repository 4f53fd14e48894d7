/*
 * Two kinds of location address, declared as a plain enum.
 */
namespace UberEats.Api.Enums
{
    public enum LocationAddressType
    {
        GOOGLE_PLACE,
        STREET_ADDRESS
    }
}

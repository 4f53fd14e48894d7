/*
 * Two indoor modes, with DEFAULT as 0 and TABLE as 1.
 */
namespace IFood.API.Enums
{
    public enum IndoorMode
    {
        DEFAULT,
        TABLE
    }
}

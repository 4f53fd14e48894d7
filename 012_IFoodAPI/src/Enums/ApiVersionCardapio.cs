/*
 * Lists the two menu API versions, V1 as 0 and V2 as 1.
 */
namespace IFood.API.Enums
{
    public enum ApiVersionCardapio
    {
        V1,

        V2,
    }
}

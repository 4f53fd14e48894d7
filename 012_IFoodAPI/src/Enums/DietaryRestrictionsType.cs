/*
 * Eight dietary restriction tags with sequential values 0 to 7 and no Flags attribute, so each
 * field holds one tag.
 */
namespace IFood.API.Enums
{
    public enum DietaryRestrictionsType
    {
        VEGETARIAN,
        VEGAN,
        ORGANIC,
        GLUTEN_FREE,
        SUGAR_FREE,
        LAC_FREE,
        ALCOHOLIC_DRINK,
        NATURAL
    }
}

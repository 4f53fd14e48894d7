/*
 * Lists four category kinds whose Description text repeats the member name exactly, numbered 0 to
 * 3.
 */
using System.ComponentModel;

namespace IFood.API.Enums
{
    public enum CategoriesType
    {
        [Description("FOOD")]
        FOOD,

        [Description("GROCERY")]
        GROCERY,

        [Description("ANOTAI")]
        ANOTAI,

        [Description("FOOD_SELF_SERVICE")]
        FOOD_SELF_SERVICE
    }
}

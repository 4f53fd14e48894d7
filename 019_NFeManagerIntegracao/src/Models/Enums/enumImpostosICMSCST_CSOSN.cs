/*
 * One enum holds two code families: values up to 90 and three-digit values from 101 upward. Trib00
 * and Trib02 hold 0 and 2, so the leading zero in the name does not appear in the value.
 */
namespace NFeManager.Integracao.Models.Enums
{
    public enum enumImpostosICMSCST_CSOSN
    {
        Trib00 = 0,
        Trib02 = 2,
        Trib10 = 10,
        Trib15 = 15,
        Trib20 = 20,
        Trib30 = 30,
        Trib40 = 40,
        Trib41 = 41,
        Trib50 = 50,
        Trib51 = 51,
        Trib53 = 53,
        Trib60 = 60,
        Trib61 = 61,
        Trib70 = 70,
        Trib90 = 90,

        Trib101 = 101,
        Trib102 = 102,
        Trib103 = 103,
        Trib201 = 201,
        Trib202 = 202,
        Trib203 = 203,
        Trib300 = 300,
        Trib400 = 400,
        Trib500 = 500,
        Trib900 = 900,

    }
}

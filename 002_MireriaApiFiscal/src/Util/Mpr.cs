/*
 * Three enums with explicit numeric values describing a network resource by display type, scope
 * and type; writing the numbers out keeps them fixed when cast to or from int.
 */
using System.Runtime.CompilerServices;

namespace Mireria.ApiFiscal.Util
{
    public enum ResourceDisplaytype
    {
        Generic = 0,
        Domain = 1,
        Server = 2,
        Share = 3,
        File = 4,
        Group = 5,
        Network = 6,
        Root = 7,
        Shareadmin = 8,
        Directory = 9,
        Tree = 10,
        Ndscontainer = 11
    }

    public enum ResourceScope
    {
        Connected = 1,
        GlobalNetwork = 2,
        Remembered = 3,
        Recent = 4,
        Context = 5
    }

    public enum ResourceType
    {
        Any = 0,
        Disk = 1,
        Print = 2,
        Reserved = 8
    }
}

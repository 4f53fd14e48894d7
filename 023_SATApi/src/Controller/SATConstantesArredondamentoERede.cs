namespace SAT.Api.Controller
{
    // The rounding and network enums the models name. SATController sends their names as they
    // are (ToString) in the sale and network XML.

    /// <summary>
    /// Rounding rule of an item (indRegra).
    /// </summary>
    public enum Enum_SAT_ArredondaOuTrunca
    {
        ARREDONDA = 0,
        TRUNCA = 1
    }

    /// <summary>
    /// Network interface (tipoInter).
    /// </summary>
    public enum Enum_SAT_TipoRede
    {
        ETHE = 0,
        WIFI = 1
    }

    /// <summary>
    /// Address mode of the network (tipoLan).
    /// </summary>
    public enum Enum_SAT_TipoLan
    {
        DHCP = 0,
        IPFIX = 1,
        PPPoE = 2
    }

    /// <summary>
    /// Wireless security (seg).
    /// </summary>
    public enum Enum_SAT_TipoSegurancaWIFI
    {
        WEP = 0,
        WPA_PERSONAL = 1,
        WPA_ENTERPRISE = 2
    }
}

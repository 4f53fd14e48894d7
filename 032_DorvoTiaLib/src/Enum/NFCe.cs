namespace DorvoTia.Lib.Enum.NFCe
{
    /// <summary>NFC-e emission type (tpEmis); 9 is the offline contingency.</summary>
    public enum TipoEmissao
    {
        Normal = 1,
        OffLine = 9
    }

    /// <summary>
    /// Status codes the order conversion writes (the values PedidoVendaCompletaProfile writes
    /// literally): 999 contingency not yet answered, 102 number voided.
    /// </summary>
    public enum CodigoStatus
    {
        NFCeInutilizada = 102,
        NFCeEmCampoErro = 999
    }
}

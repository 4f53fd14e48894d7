Namespace Modelo
    ''' <summary>
    ''' One ICMS CST/CSOSN of the NFC-e table (003's NFCeCST keeps the list as nfce_cst.json): its code,
    ''' the regime (CRT) it belongs to and how the group is filled; Core looks up the ID by CST.
    ''' </summary>
    <Serializable>
    Public Class NFeCST
        Public Property ID As Integer
        Public Property CST As Integer
        Public Property Descricao As String
        Public Property DestacarICMS As Integer
        Public Property DestacarICMSST As Integer
        Public Property PossuiDesoneracaoICMS As Integer
        Public Property CRT As Integer
        Public Property CodigoLinhaN As String
        Public Property ST As String
        Public Property CSTEquivalente As Integer
        Public Property PossuiDiferimentoICMS As Integer
        Public Property PossuiReducaoICMS As Integer
    End Class

    ''' <summary>
    ''' The internal ICMS rate of a state (003's NFCeRegrasFiscais keeps the list as nfce_regrasfiscais.json);
    ''' Core uses it for the relieved ICMS of items without a rate of their own.
    ''' </summary>
    <Serializable>
    Public Class NFeRegraFiscal
        Public Property UF As String
        Public Property ALIQ As Double
    End Class
End Namespace

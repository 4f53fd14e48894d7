Namespace Modelo
    ''' <summary>
    ''' One point-of-sale terminal's configuration on the server (table ECFConfig): its cash desk
    ''' and printer, the network address that identifies the terminal, and the whole program
    ''' configuration as JSON (PDVConfig), which a new terminal can clone at first start.
    ''' </summary>
    <Serializable>
    Public Class ECFConfig
        Inherits ModeloBase

        Public Property ECF_CX As String
        Public Property ECF_FAB As String
        Public Property EnderecoMAC As String
        Public Property NFCe_Serie As String
        Public Property LojaOrigemNome As String
        Public Property PDVConfig As String
        Public Property Desativar As Boolean
    End Class
End Namespace

' Model with prevenda_numero_ultimo and NFCe_Serie; its ID always reads 0, while assignments still
' reach ModeloBase.ID.
Imports Mireria.DataManager.Modelo

Public Class PedidoUltimoPreVendaNumero
    Inherits Mireria.DataManager.Modelo.ModeloBase

    <IgnorarPropriedade()>
    Public Overrides Property ID As Integer
        Get
            Return 0
        End Get
        Set(value As Integer)
            MyBase.ID = value
        End Set
    End Property

    Public Property prevenda_numero_ultimo As Integer
    Public Property NFCe_Serie As String

End Class

Imports PrintManager

''' <summary>
''' The order's check slip ("AGUARDE A EMISSÃO DO CUPOM FISCAL": items and totals) as the fiscal
''' printer prints it in a management report (TEFDiscado.ImprimirConferenciaPedido): the lines of
''' 021's PedidoDeVenda layout.
''' </summary>
Public Class MensagemConferenciaPedido
    Private ReadOnly _buffer As List(Of LinhaImpressao)

    Public Sub New(pedido As Global.Mireria.DataManager.Modelo.Pedido)
        _buffer = New Global.PrintManager.PrintManager.Layouts.Venda.PedidoDeVenda(pedido).GetImpressao()
    End Sub

    Public ReadOnly Property Buffer() As List(Of LinhaImpressao)
        Get
            Return _buffer
        End Get
    End Property
End Class

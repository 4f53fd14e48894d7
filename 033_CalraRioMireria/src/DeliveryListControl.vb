Imports System.ComponentModel
Imports Mireria.DataManager.Modelo

''' <summary>
''' The delivery manager's list of order cards: one card per order of DataSource (number, origin,
''' time, client, status and total), with a button that moves the order on (accept, then ready or
''' dispatch). Clicking a card selects the order.
''' </summary>
Public Class DeliveryListControl
    Inherits FlowLayoutPanel

    Public Event PedidoSelecionado(pedido As Global.Mireria.DataManager.Modelo.Delivery)
    Public Event AvancarPedido(pedido As Global.Mireria.DataManager.Modelo.Delivery)

    Private _dataSource As List(Of Global.Mireria.DataManager.Modelo.Delivery)

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataSource As List(Of Global.Mireria.DataManager.Modelo.Delivery)
        Get
            Return _dataSource
        End Get
        Set(value As List(Of Global.Mireria.DataManager.Modelo.Delivery))
            _dataSource = value
            Popular()
        End Set
    End Property

    ''' <summary>The cards shown, in the order of DataSource.</summary>
    Public ReadOnly Property Cartoes As IEnumerable(Of Panel)
        Get
            Return Controls.OfType(Of Panel)()
        End Get
    End Property

    ''' <summary>The caption of the card's button for the order's status; empty when it has no next step.</summary>
    Public Shared Function TextoAcao(pedido As Global.Mireria.DataManager.Modelo.Delivery) As String
        If pedido.Cancelado Then Return ""
        Select Case pedido.StatusChoice
            Case Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.PENDENTE, Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.AGENDADO
                Return "Aceitar"
            Case Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.COZINHA, Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.PREPARACAO
                Return If(pedido.EntregaTipoChoice = Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA, "Pronto", "Despachar")
            Case Else
                Return ""
        End Select
    End Function

    Private Sub Popular()
        SuspendLayout()
        For Each c As System.Windows.Forms.Control In Controls.Cast(Of System.Windows.Forms.Control).ToList()
            c.Dispose()
        Next
        Controls.Clear()
        If _dataSource IsNot Nothing Then
            For Each pedido In _dataSource
                Controls.Add(NovoCartao(pedido))
            Next
        End If
        ResumeLayout()
    End Sub

    Private Function NovoCartao(pedido As Global.Mireria.DataManager.Modelo.Delivery) As Panel
        Dim cartao As New Panel With {.Width = 380, .Height = 78, .BorderStyle = BorderStyle.FixedSingle, .Tag = pedido, .Margin = New Padding(3), .Cursor = Cursors.Hand}
        Dim numero = If(String.IsNullOrEmpty(pedido.IntegracaoId), CStr(pedido.ID), pedido.IntegracaoId)
        Dim status = If(pedido.Cancelado, "CANCELADO", Descricao(pedido.StatusChoice))
        Dim linhas = {$"Nº {numero} - {Descricao(pedido.OrigemChoice)} - {pedido.DataHora:HH:mm}",
                      pedido.ClienteNome,
                      $"{status} - {pedido.Total:N2}"}
        For i = 0 To linhas.Length - 1
            Dim lbl As New Label With {.Name = "lblLinha" & i, .Text = linhas(i), .AutoSize = False, .Left = 4, .Top = 4 + i * 22, .Width = 260, .Height = 20,
                                       .Font = New Font("Tahoma", 9.0!, If(i = 0, FontStyle.Bold, FontStyle.Regular)), .Tag = pedido}
            AddHandler lbl.Click, AddressOf Cartao_Click
            cartao.Controls.Add(lbl)
        Next
        Dim acao = TextoAcao(pedido)
        If acao <> "" Then
            Dim btn As New Button With {.Name = "btnAcao", .Text = acao, .Left = 270, .Top = 20, .Width = 100, .Height = 34, .Tag = pedido}
            AddHandler btn.Click, Sub(s, e) RaiseEvent AvancarPedido(pedido)
            cartao.Controls.Add(btn)
        End If
        AddHandler cartao.Click, AddressOf Cartao_Click
        Return cartao
    End Function

    Private Sub Cartao_Click(sender As Object, e As EventArgs)
        RaiseEvent PedidoSelecionado(CType(CType(sender, System.Windows.Forms.Control).Tag, Global.Mireria.DataManager.Modelo.Delivery))
    End Sub

    ''' <summary>An enum member's Description attribute, or its name.</summary>
    Public Shared Function Descricao(valor As System.Enum) As String
        Dim campo = valor.GetType().GetField(valor.ToString())
        Dim atributo = If(campo Is Nothing, Nothing, CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute))
        Return If(atributo Is Nothing, valor.ToString(), atributo.Description)
    End Function

End Class

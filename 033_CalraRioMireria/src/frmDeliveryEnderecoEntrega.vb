''' <summary>
''' The address dialog of a delivery order (Alt+E of frmDeliveryLancamento): DeliveryEnderecoDeEntrega
''' (CEP lookup, street, number, complement, reference, neighbourhood, UF and city) over the order's
''' delivery address, written back to the order on F3 / Confirmar.
''' </summary>
Public Class frmDeliveryEnderecoEntrega
    Inherits Form

    Private ReadOnly mPedido As Global.Mireria.DataManager.Modelo.Delivery
    Friend WithEvents ucEndereco As New DeliveryEnderecoDeEntrega With {.Dock = DockStyle.Top}
    Friend WithEvents btnConfirmar As New Button With {.Text = "F3 - Confirmar", .Size = New Size(132, 32)}
    Friend WithEvents btnCancelar As New Button With {.Text = "Esc - Cancelar", .Size = New Size(132, 32), .DialogResult = DialogResult.Cancel}

    Public Sub New(pedido As Global.Mireria.DataManager.Modelo.Delivery)
        mPedido = pedido
        Text = "Endereço de Entrega"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        KeyPreview = True
        BackColor = Color.White
        Dim botoes As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 40}
        botoes.Controls.AddRange({btnCancelar, btnConfirmar})
        Controls.Add(botoes)
        Controls.Add(ucEndereco)
        ClientSize = New Size(ucEndereco.Width, ucEndereco.Height + botoes.Height)
        CancelButton = btnCancelar
    End Sub

    Private Sub frmDeliveryEnderecoEntrega_Load(sender As Object, e As EventArgs) Handles Me.Load
        With ucEndereco
            .txtCEP.Text = mPedido.EntregaCep
            .txtEndereco.Text = mPedido.EntregaEndereco
            .txtNumero.Text = mPedido.EntregaNumero
            .txtComplemento.Text = mPedido.EntregaComplemento
            .txtReferencia.Text = mPedido.EntregaPontoReferencia
            .txtBairro.Text = mPedido.EntregaBairro
            If Not String.IsNullOrEmpty(mPedido.EntregaUf) Then .cboUF.SelectedItem = mPedido.EntregaUf.ToUpper()
            .cboCidade.Text = mPedido.EntregaCidade
        End With
    End Sub

    Private Sub frmDeliveryEnderecoEntrega_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F3 Then Confirmar()
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Confirmar()
    End Sub

    Private Sub Confirmar()
        With ucEndereco
            If String.IsNullOrWhiteSpace(.txtEndereco.Text) Then
                DeliveryUtils.ShowInfo("Informe o endereço de entrega.")
                .txtEndereco.Focus()
                Return
            End If
            mPedido.EntregaCep = If(.txtCEP.MaskCompleted, .txtCEP.Text, "")
            mPedido.EntregaEndereco = .txtEndereco.Text.Trim()
            mPedido.EntregaNumero = .txtNumero.Text.Trim()
            mPedido.EntregaComplemento = .txtComplemento.Text.Trim()
            mPedido.EntregaPontoReferencia = .txtReferencia.Text.Trim()
            mPedido.EntregaBairro = .txtBairro.Text.Trim()
            mPedido.EntregaUf = .cboUF.Text
            mPedido.EntregaCidade = .cboCidade.Text
        End With
        DialogResult = DialogResult.OK
    End Sub

End Class

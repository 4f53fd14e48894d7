Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The order-ready call launcher (the touch screen's direct sale opens it): the order number
''' typed and Enter (or Chamar) registers the call (A_CAIXA_PAINEL_CHAMADA_REGISTRO), which
''' frmPainelChamada shows as the newest; the box clears for the next number, Esc closes.
''' </summary>
Public Class frmPainelChamadaLancar
    Inherits Form

    Friend WithEvents txtPedido As TextBox
    Friend WithEvents btnChamar As Button
    Friend WithEvents btnFechar As Button

    Private mControlePainelChamadaRegistro As ControlePainelChamadaRegistro

    Public Sub New()
        Text = "Painel de Chamadas - Lançar pedido"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(420, 170)
        Dim lbPedido As New Label With {.Text = "PEDIDO", .Font = New Font("Tahoma", 14.0!, FontStyle.Bold), .AutoSize = True, .Location = New Point(12, 12)}
        txtPedido = New TextBox With {.Font = New Font("Tahoma", 26.0!, FontStyle.Bold), .Location = New Point(12, 45), .Width = 396, .TextAlign = HorizontalAlignment.Center}
        btnChamar = New Button With {.Text = "Chamar (Enter)", .Location = New Point(156, 110), .Size = New Size(124, 45)}
        btnFechar = New Button With {.Text = "Fechar (Esc)", .Location = New Point(284, 110), .Size = New Size(124, 45), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {lbPedido, txtPedido, btnChamar, btnFechar})
        AcceptButton = btnChamar
        CancelButton = btnFechar
    End Sub

    Private Function GetControlePainelChamadaRegistro() As ControlePainelChamadaRegistro
        If mControlePainelChamadaRegistro Is Nothing Then mControlePainelChamadaRegistro = New ControlePainelChamadaRegistro(StringConexaoFactory.GetDefaultStringConnectionLocal)
        Return mControlePainelChamadaRegistro
    End Function

    Private Sub btnChamar_Click(sender As Object, e As EventArgs) Handles btnChamar.Click
        Dim pedido = txtPedido.Text.Trim()
        If pedido = String.Empty Then
            txtPedido.Focus()
            Return
        End If
        Try
            GetControlePainelChamadaRegistro().Inserir(New PainelChamadaRegistro With {.Pedido = pedido, .Data = Date.Now})
            txtPedido.Clear()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        txtPedido.Focus()
    End Sub

End Class

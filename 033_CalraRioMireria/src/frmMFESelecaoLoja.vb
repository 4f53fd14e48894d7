Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The stores (the server's register of stores) whose MF-e acquirers and POS are set up: the one
''' chosen opens frmMFECadastroAdquirente.
''' </summary>
Public Class frmMFESelecaoLoja
    Inherits Form

    Friend WithEvents lstLojas As New ListBox With {.Dock = DockStyle.Fill, .DisplayMember = "Nome", .Font = New Font("Tahoma", 11.25!)}
    Friend WithEvents btnSelecionar As New Button With {.Text = "Selecionar", .AutoSize = True}
    Private WithEvents btnCancelar As New Button With {.Text = "Cancelar", .AutoSize = True, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "MF-e - Selecione a loja"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(420, 360)
        CancelButton = btnCancelar
        Dim rodape As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        rodape.Controls.AddRange({btnCancelar, btnSelecionar})
        Controls.AddRange({lstLojas, rodape})
    End Sub

    Private Sub frmMFESelecaoLoja_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lstLojas.DataSource = ControleFactory(Of Empresa).GetServer.BuscarTodos().OrderBy(Function(l) l.Nome).ToList()
        Catch ex As Exception
            Utils.MsgUtils.MsgErro(ex)
        End Try
    End Sub

    Private Sub btnSelecionar_Click(sender As Object, e As EventArgs) Handles btnSelecionar.Click
        Dim loja = TryCast(lstLojas.SelectedItem, Empresa)
        If loja Is Nothing Then
            MessageBox.Show(Me, "Selecione a loja.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Using frm As New frmMFECadastroAdquirente(loja)
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub lstLojas_DoubleClick(sender As Object, e As EventArgs) Handles lstLojas.DoubleClick
        btnSelecionar_Click(sender, e)
    End Sub

End Class

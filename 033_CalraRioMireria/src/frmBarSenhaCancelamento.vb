Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

''' <summary>
''' Asks who cancels a table item and why: the user (cbLogin), his password when the setting asks
''' for it, and the reason (MotivoCancelamento). OK only with a user, the right password and a reason.
''' </summary>
Public Class frmBarSenhaCancelamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents cbLogin As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Left = 12, .Top = 30, .Width = 300}
    Friend WithEvents txtSenha As New TextBox With {.UseSystemPasswordChar = True, .Left = 12, .Top = 80, .Width = 300}
    Friend WithEvents txtMotivo As New TextBox With {.Left = 12, .Top = 130, .Width = 300}
    Friend WithEvents btnConfirmar As New Button With {.Text = "Confirmar", .Left = 132, .Top = 170, .Width = 85}
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Left = 227, .Top = 170, .Width = 85, .DialogResult = DialogResult.Cancel}

    Private ReadOnly mSolicitarSenha As Boolean
    Private mVendedores As List(Of Vendedor)

    Public ReadOnly Property ImprimirVia As Boolean
    Public ReadOnly Property Origem As String
    Public ReadOnly Property MotivoCancelamento As String
        Get
            Return txtMotivo.Text.Trim
        End Get
    End Property

    Public Sub New(viaCancelamento As Boolean, solicitarSenha As Boolean, origem As String)
        ImprimirVia = viaCancelamento
        mSolicitarSenha = solicitarSenha
        Me.Origem = origem
        Text = "Cancelamento de item"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(324, 205)
        Controls.AddRange({New Label With {.Text = "Usuário", .Left = 12, .Top = 10, .AutoSize = True}, cbLogin,
                           New Label With {.Text = "Senha", .Left = 12, .Top = 60, .AutoSize = True}, txtSenha,
                           New Label With {.Text = "Motivo", .Left = 12, .Top = 110, .AutoSize = True}, txtMotivo,
                           btnConfirmar, btnCancelar})
        txtSenha.Enabled = solicitarSenha
        AcceptButton = btnConfirmar
        CancelButton = btnCancelar
    End Sub

    Private Sub frmBarSenhaCancelamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mVendedores = New DataManager.Controle.ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)).BuscarTodos().
            Where(Function(v) Not v.Desativado).OrderBy(Function(v) v.Nome).ToList
        cbLogin.DataSource = mVendedores
        cbLogin.DisplayMember = NameOf(Vendedor.Nome)
        If Sessao.VendedorLogado IsNot Nothing Then cbLogin.SelectedItem = mVendedores.FirstOrDefault(Function(v) v.ID = Sessao.VendedorLogado.ID)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Dim vendedor = TryCast(cbLogin.SelectedItem, Vendedor)
        If vendedor Is Nothing Then
            MessageBox.Show("Selecione o usuário", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf mSolicitarSenha AndAlso vendedor.Senha <> txtSenha.Text Then
            MessageBox.Show("Senha inválida", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSenha.Text = String.Empty
            txtSenha.Focus()
        ElseIf MotivoCancelamento = String.Empty Then
            MessageBox.Show("Informe o motivo do cancelamento", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMotivo.Focus()
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

End Class

Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' Asks a supervisor to approve an action: the supervisor is picked or typed in cbLogin and types the
''' password, checked as the login checks one (Sessao.VerificarSenha) without changing the
''' logged-in user. OK only for a supervisor (with the permission the kind asks for) and the
''' right password.
''' </summary>
Public Class frmSenhaSupervisor
    Inherits Form

    Public Enum TipoVendedor
        SUPERVISORES
        ALTERAR_FATURADO
        VENDACANCELAR
        VENDAITEMCANCELAR
    End Enum

    Public WithEvents cbLogin As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDown, .AutoCompleteMode = AutoCompleteMode.SuggestAppend, .AutoCompleteSource = AutoCompleteSource.ListItems, .Location = New Point(12, 30), .Width = 290}
    Public WithEvents txtSenha As New TextBox With {.UseSystemPasswordChar = True, .Location = New Point(12, 80), .Width = 290}
    Public WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(146, 115), .Width = 75}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(227, 115), .Width = 75}
    Public lblMensagem As New Label With {.Location = New Point(12, 148), .AutoSize = True, .ForeColor = Color.Red}

    Private ReadOnly mTipo As TipoVendedor

    ''' <summary>The supervisor who approved (after OK).</summary>
    Public Property Supervisor As Vendedor

    Public ReadOnly Property CodigoVendedor As Integer
        Get
            Return If(Supervisor Is Nothing, 0, Supervisor.ID)
        End Get
    End Property

    Public ReadOnly Property DescontoMaximo As Decimal
        Get
            Return If(Supervisor Is Nothing, 0D, Supervisor.DescontoMaximo)
        End Get
    End Property

    ''' <summary>
    ''' True when the approval came from the supervisor's card password instead of the typed one.
    ''' This dialog reads no card, so it stays False and only OK approves.
    ''' </summary>
    Public Property SenhaCartaoValidou As Boolean

    ''' <summary>True when the dialog was left with Escape, so the caller ignores that key.</summary>
    Public Property PreventEscape As Boolean

    Public Sub New()
        Me.New(TipoVendedor.SUPERVISORES)
    End Sub

    ''' <summary>The two flags are the callers' own; this form uses neither.</summary>
    Public Sub New(tipo As TipoVendedor, semSenha As Boolean, titulo As String, opcao As Boolean)
        Me.New(tipo)
        If Not String.IsNullOrEmpty(titulo) Then Text = titulo
    End Sub

    Public Sub New(tipo As TipoVendedor)
        mTipo = tipo
        Text = "Senha do Supervisor"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        KeyPreview = True
        ClientSize = New Size(314, 172)
        Controls.Add(New Label With {.Text = "Supervisor", .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Senha", .Location = New Point(12, 62), .AutoSize = True})
        Controls.AddRange({cbLogin, txtSenha, btnOK, btnCancelar, lblMensagem})
        AcceptButton = btnOK
        CancelButton = btnCancelar
    End Sub

    ''' <summary>Whether the user may approve this kind of action.</summary>
    Private Function PodeAprovar(v As Vendedor) As Boolean
        If v Is Nothing OrElse v.Desativado OrElse Not v.Supervisor Then Return False
        Select Case mTipo
            Case TipoVendedor.ALTERAR_FATURADO
                Return v.PermissaoAlterarVendaFaturada
            Case TipoVendedor.VENDACANCELAR
                Return v.PermissaoVendaCancelar
            Case TipoVendedor.VENDAITEMCANCELAR
                Return v.PermissaoVendaItemExcluir
            Case Else
                Return True
        End Select
    End Function

    Private Sub frmSenhaSupervisor_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim controle As New ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Dim nomes = controle.BuscarAlternativo("Supervisor = @supervisor", New Dictionary(Of String, Object) From {{"@supervisor", True}}).
                Where(AddressOf PodeAprovar).Select(Function(v) v.Nome).OrderBy(Function(n) n).ToArray()
            cbLogin.Items.AddRange(nomes)
            If cbLogin.Items.Count > 0 Then cbLogin.SelectedIndex = 0
        Catch ex As Exception
            LogException.Main(ex)
            lblMensagem.Text = ex.Message
        End Try
        ActiveControl = txtSenha
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim vendedor As Vendedor = Nothing
        Try
            vendedor = Util.Sessao.VerificarSenha(cbLogin.Text, txtSenha.Text)
        Catch ex As Exception
            LogException.Main(ex)
        End Try
        If Not PodeAprovar(vendedor) Then
            lblMensagem.Text = "Usuário ou senha do supervisor inválidos."
            txtSenha.SelectAll()
            txtSenha.Focus()
            Return
        End If
        Supervisor = vendedor
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmSenhaSupervisor_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then PreventEscape = True
    End Sub

End Class

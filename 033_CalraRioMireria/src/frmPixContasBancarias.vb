' Lets a supervisor pick which bank account is the main Pix account and saves that choice into the
' global Mireria configuration. The combo is filled from the account list stored there as JSON,
' from the single saved main account, or from a fresh list fetched through PixUtils. Saving asks
' for confirmation, logs an audit entry for the supervisor, then overwrites the main account
' fields and stores the current combo list back as JSON. The saved list is what fills the combo
' the next time the form opens.
Imports DataManager
Imports Newtonsoft.Json
Imports Alrarel.BarraDeTitulo
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils.Pix

Public Class frmPixContasBancarias

    ''' <summary>
    ''' Set to True when Escape reaches dialog-key processing.
    ''' </summary>
    Public PreventEscape As Boolean

    Private _supervisor As String

    Public Sub New(supervisor As String)
        InitializeComponent()
        _supervisor = supervisor
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If (keyData = Keys.Escape) Then
            ' Escape is still passed to the base class, so its default handling runs after the
            ' flag is set.
            PreventEscape = True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub frmPixContasBancarias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not String.IsNullOrEmpty(Global.Mireria.Configuracao.MireriaConfig.Pix_ContasBancarias) Then
            Dim lista = JsonConvert.DeserializeObject(Of List(Of PixBank))(Global.Mireria.Configuracao.MireriaConfig.Pix_ContasBancarias)
            cbConta.DataSource = lista
            cbConta.DisplayMember = "BankName"
            cbConta.ValueMember = "Id"
            cbConta.SelectedValue = Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalId
        Else
            ' Both the name and the id are needed for the fallback. Without them the combo stays
            ' empty, and Save then exits early.
            If Not String.IsNullOrEmpty(Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalBankName) AndAlso Not String.IsNullOrEmpty(Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalId) Then
                Dim pixBank = New PixBank With {
                .Id = Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalId,
                .BankName = Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalBankName,
                .Institution = Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalInstitutionName
                }
                ' The list has a single entry, so it is selected at once and needs no
                ' SelectedValue.
                Dim lista As New List(Of PixBank)
                lista.Add(pixBank)
                cbConta.DataSource = lista
                cbConta.DisplayMember = "BankName"
                cbConta.ValueMember = "Id"
            End If
        End If
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        Me.Close()
    End Sub


    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Dim result = MessageBox.Show("A conta principal do Alrarelpay será alterada! Tem certeza?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If result = DialogResult.Yes Then
            Dim banco = CType(cbConta.SelectedItem, PixBank)
            ' With no account selected, nothing is saved and the dialog stays open.
            If banco Is Nothing Then
                Return
            End If
            ' The audit text reads the old main account before the next lines overwrite it, so it
            ' records both old and new.
            Auditoria.Lancar(String.Format("Alterou a conta do PIX de {0} - {1} para {2} - {3}",
                                           Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalBankName,
                                           Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalId,
                                           banco.BankName,
                                           banco.Id), _supervisor)
            Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalId = banco.Id
            Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalBankName = banco.BankName
            Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalInstitutionName = banco.Institution
            ' The whole bound list is saved, so accounts from a fetch are kept. After the
            ' fallback, only the one entry is kept.
            Global.Mireria.Configuracao.MireriaConfig.Pix_ContasBancarias = JsonConvert.SerializeObject(cbConta.DataSource)
            ' Closes the dialog with Yes, so the caller can tell that a save happened. Answering No
            ' leaves the dialog open for another choice.
            Me.DialogResult = DialogResult.Yes
        End If
    End Sub

    Private Sub frmPixContasBancarias_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' F1 runs the same handler, including the confirmation prompt.
            btnSalvar_Click(sender, e)
        End If
    End Sub

    Private Sub btnBuscarContas_Click(sender As Object, e As EventArgs) Handles btnBuscarContas.Click
        Dim contas = PixUtils.BuscarContasAlrarelPay()
        ' The old source is detached before the member names change and the new list is bound.
        cbConta.DataSource = Nothing
        cbConta.DisplayMember = "BankName"
        cbConta.ValueMember = "id"
        cbConta.DataSource = contas
        cbConta.SelectedValue = Global.Mireria.Configuracao.MireriaConfig.Pix_ContaPrincipalId
    End Sub
End Class

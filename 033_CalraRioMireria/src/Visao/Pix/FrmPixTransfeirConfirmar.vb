' Shows the details of a pending Pix transfer and, once the user confirms, sends it and optionally
' prints a receipt. StartDialog creates the form, shows it modally, disposes it and returns its
' DialogResult. Load fills the labels from the stored value, bank and message. Confirmation runs
' through a yes/no prompt and then Transferir; if an error occurs, it is shown and the form stays
' open so the user can retry.
Imports AlrarelPay.Api.Model
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Impressao
Imports CalraRio.Mireria.Utils
Imports CalraRio.Mireria.Utils.Pix

Namespace Visao.Pix
Public Class FrmPixTransfeirConfirmar
    Private _valor As Double
    Private _bank As PixCashoutBank
    Private _mensagem As String

    ''' <summary>
    ''' The constructor is private, so StartDialog is the only way to open this form.
    ''' </summary>
    Private Sub New(valor, bankId, mensagem)
        InitializeComponent()
        _valor = valor
        _bank = bankId
        _mensagem = mensagem
    End Sub

    Public Shared Function StartDialog(valor, bank, mensagem) As DialogResult
        Dim frm As New FrmPixTransfeirConfirmar(valor, bank, mensagem)
        Dim ret As DialogResult = frm.ShowDialog
        ' A form shown with ShowDialog is not disposed on Close, so it is released here after its
        ' result is read.
        frm.Dispose()
        Return ret
    End Function

    Private Sub PopularDados()
        lbValor.Text = _valor.ToString("C")
        lbInstituicao.Text = _bank.BankName
        lbNome.Text = _bank.Name
        lbAgencia.Text = _bank.AccountBranch
        lbConta.Text = _bank.AccountNumber
        ' This is the time the form loaded, not the time the transfer ran.
        lbData.Text = Now.ToString()
        lbCPF.Text = _bank.AccountIdentifier

        ' If there is no message, both the value label and its caption are hidden.
        If String.IsNullOrEmpty(_mensagem) Then
            lbMsg.Hide()
            lbMsgLabel.Hide()
        Else
            lbMsg.Text = _mensagem
        End If
    End Sub

    Private Sub Transferir()
        Dim transaction = PixUtils.GetInstancia.TransferirValor(_bank.Id.Value, _valor, _mensagem)
        If MireriaConfig.Pix_ImprimirTransferencia Then
            ' Print errors are caught here, so the transfer is still reported as successful and
            ' the dialog still returns OK.
            Try
                Dim impressao As New ImpressoesPix
                impressao.Imprimir(transaction)
            Catch ex As Exception
                MsgUtils.MsgErro(ex)
            End Try
        End If
    End Sub

    Private Sub FrmPixTransfeirConfirmar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopularDados()
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try
            If MsgUtils.MsgPergunta("Confirma essa transferência?", False) <> DialogResult.Yes Then
                Exit Sub
            End If

            Transferir()
            MsgUtils.MsgInfo("Transferência realizada com sucesso", Nothing)

            ' StartDialog returns OK only after the transfer returns without an exception.
            DialogResult = DialogResult.OK
            Close()
        Catch ex As AlrarelPay.Api.Client.ApiException
            ' The API error body and code are turned into readable text; DialogResult is left
            ' unset so the form stays open.
            MsgUtils.MsgErro(Utils.Pix.PixUtils.ApiExeceptionComoString(ex.ErrorContent, ex.ErrorCode), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MsgUtils.MsgErro(ex)
        End Try
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        ' Closing a modal form without setting DialogResult makes StartDialog return Cancel.
        Close()
    End Sub

    Private Sub FrmPixTransfeirConfirmar_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        ' F3 runs the same confirmation path; the handler does not read its EventArgs, so passing
        ' Nothing is harmless.
        If e.KeyCode = Keys.F3 Then btnConfirmar_Click(sender, Nothing)
    End Sub
End Class
End Namespace

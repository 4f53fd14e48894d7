' Shows a message while a supplied action runs with its parameter on a background worker, then
' closes itself. Load puts the message in the label, Shown starts the worker, and the completion
' handler reports the outcome through DialogResult.
Imports System.ComponentModel

Public Class frmProcessamento

    Private mTransacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD
    Private mAction As Action(Of Object)
    Private mParametro As Object
    Private mMensagemUsuario As String

    Public Sub New(ByVal mMensagemUsuario As String, mAcao As Action(Of Object), mParametro As Object)

        ' Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()
        CheckForIllegalCrossThreadCalls = False

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.mAction = mAcao
        Me.mParametro = mParametro
        Me.mMensagemUsuario = mMensagemUsuario

    End Sub

    Private Sub frmProcessamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbMensagemUsuario.Text = mMensagemUsuario
    End Sub

    Private Sub frmProcessamento_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated


    End Sub

    Private Sub frmProcessamento_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The work starts in Shown rather than Load, so the form and its message are already
        ' visible.
        bgwAction.RunWorkerAsync()
    End Sub

    Private Sub bgwAction_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwAction.DoWork
        ' This runs on a worker thread. An exception thrown here is not raised on the form but
        ' arrives as e.Error in the completion handler.
        mAction.Invoke(mParametro)
    End Sub

    Private Sub bgwAction_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwAction.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            DialogResult = DialogResult.Abort
        Else
            DialogResult = DialogResult.OK
        End If
        ' DialogResult is set before closing, so a caller using ShowDialog gets Abort if the
        ' action threw and OK otherwise.
        Close()
    End Sub

End Class

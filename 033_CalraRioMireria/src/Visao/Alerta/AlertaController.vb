Imports Mireria.Configuracao
Imports CalraRio.Mireria.Inicializar.Alerta

Namespace Visao.Alerta
''' <summary>
''' Shows the alerts on the main window's badge (frmPrincipal.AlertaSangria): the sangria alert,
''' due when the cash taken passes the limit of the alert module (AlertaManager) or the store's
''' limit (Util.ValorEspecieAcumulado), until the operator reads it. Use the shared Instance.
''' </summary>
Public Class AlertaController

    Private Shared mInstance As AlertaController
    Private WithEvents mControle As AlertaControl
    Private mLimiteAcumuladoExcedido As Boolean

    Public Shared ReadOnly Property Instance As AlertaController
        Get
            If mInstance Is Nothing Then mInstance = New AlertaController
            Return mInstance
        End Get
    End Property

    Private Sub New()
        AddHandler Util.ValorEspecieAcumulado.LimiteAcumulado, AddressOf ValorEspecieLimiteAcumulado
    End Sub

    ''' <summary>
    ''' The badge the alerts are shown on.
    ''' </summary>
    Public Sub Registrar(controle As AlertaControl)
        mControle = controle
        AtualizarExibicao(False)
    End Sub

    ''' <summary>
    ''' Raised at each change of the store's accumulated cash, on the thread that changed it.
    ''' </summary>
    Private Sub ValorEspecieLimiteAcumulado(excedido As Boolean)
        mLimiteAcumuladoExcedido = excedido
    End Sub

    Private Function SangriaPendente() As Boolean
        If MireriaConfig.Outros_MsgLidaSangria Then Return False
        Return mLimiteAcumuladoExcedido OrElse AlertaManager.Instance.HaAlertaSangria()
    End Function

    ''' <summary>
    ''' Counts the alerts not read yet on the badge, which hides at zero. consultarNotificacoes
    ''' also asks the push-notification service (AlertaManager.GetBadgeCount) for its news.
    ''' </summary>
    Public Sub AtualizarExibicao(consultarNotificacoes As Boolean)
        If mControle Is Nothing OrElse mControle.IsDisposed Then Return
        If mControle.InvokeRequired Then
            mControle.BeginInvoke(Sub() AtualizarExibicao(consultarNotificacoes))
            Return
        End If

        Dim total As Integer = If(SangriaPendente(), 1, 0)
        If consultarNotificacoes Then
            total += AlertaManager.Instance.GetBadgeCount() - If(AlertaManager.Instance.HaAlertaSangria(), 1, 0)
        End If
        mControle.BadgeCount = CShort(total)
        mControle.Visible = total > 0
    End Sub

    ''' <summary>
    ''' Lists the sangria alert and the push notifications beside the window; reading them there
    ''' (FrmMensagem) hides the badge.
    ''' </summary>
    Private Sub mControle_OnAlertaClick() Handles mControle.OnAlertaClick
        Dim mensagens As New List(Of AlertaMensagem)
        If SangriaPendente() Then mensagens.Add(AlertaManager.Instance.GetSangriaMensagem())
        For Each notificacao In OneSignalController.Instance.Notifications
            mensagens.Add(New AlertaMensagem With {.Id = notificacao.id, .Titulo = notificacao.headings?.en, .Mensagem = notificacao.contents?.en,
                                                   .NomeIcone = notificacao.dataPayload?.iconType, .DataHoraDisplay = notificacao.DiplayTime})
        Next
        Dim frm As New FrmMensagem(mensagens)
        AddHandler frm.FormClosed, Sub() AtualizarExibicao(False)
        frm.Show(mControle.FindForm())
    End Sub

End Class
End Namespace

' Shows alert messages in a window placed at the bottom-right of the primary screen's working
' area. On load it stacks one MensagemControl per message in the body panel, or shows the
' empty-state picture and label when there are none. Clicking the bottom panel or its label calls
' SetMensagensLidas on the AlertaManager singleton and closes the window.
Option Compare Text

Imports CalraRio.Mireria.Inicializar

Namespace Visao.Alerta
Public Class FrmMensagem

    Private mMensagens As List(Of Inicializar.Alerta.AlertaMensagem)

    Public Sub New()
        ' Chamada necessária para o Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The list must be set before Load, because the parameterless constructor leaves it Nothing
    ''' and CriarControles reads it.
    ''' </summary>
    Public Sub New(ByVal mensagens As List(Of Inicializar.Alerta.AlertaMensagem))
        Me.New()
        mMensagens = mensagens
    End Sub

    Private Sub CriarControles()
        If Not mMensagens.Any Then
            picSemNotificacao.Visible = True
            lbSemNotificacao.Visible = True
            pnBottom.Visible = False

            Return
        End If

        Dim topoProximaMensagem As Integer = 0
        For Each mensagem In mMensagens
            Dim msgControl As New MensagemControl
            msgControl.lbTitulo.Text = mensagem.Titulo
            ' Option Compare Text makes these comparisons ignore case, so "Aviso" also matches.
            ' Any other name leaves all three icons hidden.
            If mensagem.NomeIcone = "novidade" Then msgControl.picDricaNovidade.Visible = True
            If mensagem.NomeIcone = "aviso" Then msgControl.picDricaAviso.Visible = True
            If mensagem.NomeIcone = "erro" Then msgControl.picDricaErro.Visible = True
            msgControl.lbMensagem.Text = mensagem.Mensagem
            msgControl.lbDataHora.Text = mensagem.DataHoraDisplay

            ' Each control moves down by the heights of those before it. With heights of 80, the
            ' offsets are 0, 80 and 160, added to the designer Top.
            msgControl.Top += topoProximaMensagem
            Me.pnBody.Controls.Add(msgControl)

            topoProximaMensagem += msgControl.Height
        Next
    End Sub

    Private Sub LimparMensagens()
        Inicializar.Alerta.AlertaManager.Instance().SetMensagensLidas()
        Me.Close()
    End Sub

    Private Sub FrmMensagem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
        CriarControles()
    End Sub

    Private Sub pnBottom_Click(sender As Object, e As EventArgs) Handles pnBottom.Click
        LimparMensagens()
    End Sub

    Private Sub lbBottom_Click(sender As Object, e As EventArgs) Handles lbBottom.Click
        LimparMensagens()
    End Sub
End Class
End Namespace

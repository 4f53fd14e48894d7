' Presents four clickable image buttons for the store's iFood integration. Hovering a button
' enlarges it by 5 pixels and shows its larger picture, and leaving restores the normal picture
' and size. Clicking opens a modal dialog for store details, hours or interruptions, or changes
' the store's open status directly. Every picture swap goes through TrocarImagem, which releases
' the replaced image. The status change reuses the controller factory exposed by
' frmSuperIntegradoraHorarios.
Namespace Delivery.IfoodSuperIntegradoras
Public Class frmSuperIntegradoraMenu

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Eventos Visuais imagens e icones"


    ''' <summary>
    ''' Restores the base size by copying imgOpcaoDois's current size, which is the base size unless
    ''' that button is also enlarged; the other leave handlers copy imgOpcaoUm the same way.
    ''' </summary>
    Private Sub imgOpcaoUm_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoUm.MouseLeave
        Me.imgOpcaoUm.Size = New Size(Me.imgOpcaoDois.Width, Me.imgOpcaoDois.Height)
        Me.imgOpcaoUm.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoUm.Margin = New Padding(0, 0, 0, 0)
        TrocarImagem(Me.imgOpcaoUm, My.Resources.ifood_btnUm)
    End Sub

    ''' <summary>
    ''' Assigns the new image before disposing the old one, so the control never holds a disposed
    ''' image; disposal is skipped when the box had no image.
    ''' </summary>
    Private Sub TrocarImagem(ByVal pic As PictureBox, ByVal nova As Image)
        Dim antiga As Image = pic.Image
        pic.Image = nova
        If antiga IsNot Nothing Then antiga.Dispose()
    End Sub

    Private Sub imgOpcaoUm_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoUm.MouseEnter
        ' Grows from the current size, e.g. 100x40 becomes 105x45; the matching leave handler
        ' copies a sibling's size instead of subtracting 5, so repeated enters without a leave
        ' would keep growing it.
        Me.imgOpcaoUm.Size = New Size(Me.imgOpcaoUm.Width + 5, Me.imgOpcaoUm.Height + 5)
        Me.imgOpcaoUm.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoUm.Margin = New Padding(0)
        TrocarImagem(Me.imgOpcaoUm, My.Resources.ifood_btnUm_maior)
    End Sub

    Private Sub imgOpcaoDois_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoDois.MouseLeave
        Me.imgOpcaoDois.Size = New Size(Me.imgOpcaoUm.Width, Me.imgOpcaoUm.Height)
        Me.imgOpcaoDois.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoDois.Margin = New Padding(0, 0, 0, 0)
        TrocarImagem(Me.imgOpcaoDois, My.Resources.ifood_btnDois)
    End Sub

    Private Sub imgOpcaoTres_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoTres.MouseLeave
        Me.imgOpcaoTres.Size = New Size(Me.imgOpcaoUm.Width, Me.imgOpcaoUm.Height)
        Me.imgOpcaoTres.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoTres.Margin = New Padding(0, 0, 0, 0)
        TrocarImagem(Me.imgOpcaoTres, My.Resources.ifood_btnTres)
    End Sub

    Private Sub imgOpcaoQuatro_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoQuatro.MouseLeave
        Me.imgOpcaoQuatro.Size = New Size(Me.imgOpcaoUm.Width, Me.imgOpcaoUm.Height)
        Me.imgOpcaoQuatro.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoQuatro.Margin = New Padding(0, 0, 0, 0)
        TrocarImagem(Me.imgOpcaoQuatro, My.Resources.ifood_btnQuatro)
    End Sub

    Private Sub imgOpcaoDois_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoDois.MouseEnter
        Me.imgOpcaoDois.Size = New Size(Me.imgOpcaoDois.Width + 5, Me.imgOpcaoDois.Height + 5)
        Me.imgOpcaoDois.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoDois.Margin = New Padding(0)
        TrocarImagem(Me.imgOpcaoDois, My.Resources.ifood_btnDois_maior)
    End Sub

    Private Sub imgOpcaoTres_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoTres.MouseEnter
        Me.imgOpcaoTres.Size = New Size(Me.imgOpcaoTres.Width + 5, Me.imgOpcaoTres.Height + 5)
        Me.imgOpcaoTres.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoTres.Margin = New Padding(0)
        TrocarImagem(Me.imgOpcaoTres, My.Resources.ifood_btnTres_maior)
    End Sub

    Private Sub imgOpcaoQuatro_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpcaoQuatro.MouseEnter
        Me.imgOpcaoQuatro.Size = New Size(Me.imgOpcaoQuatro.Width + 5, Me.imgOpcaoQuatro.Height + 5)
        Me.imgOpcaoQuatro.SizeMode = PictureBoxSizeMode.Normal
        Me.imgOpcaoQuatro.Margin = New Padding(0)
        TrocarImagem(Me.imgOpcaoQuatro, My.Resources.ifood_btnQuatro_maior)
    End Sub
#End Region

    Private Sub imgOpcaoUm_Click(sender As Object, e As EventArgs) Handles imgOpcaoUm.Click
        ' Using disposes the dialog once ShowDialog returns; the same pattern opens the hours and
        ' interruptions dialogs.
        Using tela As New frmSuperIntegradoraDetalhesLoja


            tela.ShowDialog()
        End Using
    End Sub

    Private Sub imgOpcaoDois_Click(sender As Object, e As EventArgs) Handles imgOpcaoDois.Click
        Using tela As New frmSuperIntegradoraHorarios

            tela.ShowDialog()
        End Using
    End Sub

    ''' <summary>The store's opening status at iFood: opened (Yes) or closed with a reason (No).</summary>
    Private Sub imgOpcaoTres_Click(sender As Object, e As EventArgs) Handles imgOpcaoTres.Click
        Dim resposta = MessageBox.Show(Me, "Abrir a loja no iFood? (Sim: abrir, Não: fechar)", "Status de Abertura", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Cancel aborts before anything is sent to iFood.
        If resposta = DialogResult.Cancel Then Return
        Dim motivo = ""
        If resposta = DialogResult.No Then
            motivo = InputBox("Motivo do fechamento:", "Status de Abertura")
            ' Closing requires a reason; an empty or blank answer, which is also what InputBox
            ' returns when its Cancel is pressed, aborts the change.
            If String.IsNullOrWhiteSpace(motivo) Then Return
        End If
        Try
            ' Yes maps to AVAILABLE with an empty reason, No maps to UNAVAILABLE with the typed
            ' reason.
            Dim resultado = frmSuperIntegradoraHorarios.NovoController().SetMerchantStatus(If(resposta = DialogResult.Yes, IFood.API.Enums.StatusDisponibilidade.AVAILABLE,
                                                                                              IFood.API.Enums.StatusDisponibilidade.UNAVAILABLE), motivo)
            ' An unsuccessful result is turned into an exception so the single Catch reports the
            ' HTTP code and message the same way as any thrown failure.
            If Not resultado.Sucess Then Throw New Exception($"{resultado.CodeHttp} {resultado.MessageException}")
            ' The confirmation text is chosen from the same answer that picked the status, so it
            ' always matches what was sent.
            DeliveryUtils.ShowInfo(If(resposta = DialogResult.Yes, "Loja aberta no iFood.", "Loja fechada no iFood."))
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub imgOpcaoQuatro_Click(sender As Object, e As EventArgs) Handles imgOpcaoQuatro.Click
        Using tela As New frmSuperIntegradoraInterrupcoes
            tela.ShowDialog()
        End Using
    End Sub
End Class
End Namespace

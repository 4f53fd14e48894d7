' Shows a loading page with tab headers hidden, then switches to a message page after the timer
' fires, asking whether to finish without printing. The wording changes when an frmCaixaFuncoes
' form is open. "No" returns to loading and restarts the timer; "Yes" closes with Cancel.
Imports System.Windows.Forms
Public Class frmCaixaFuncoesMessageBox

#Region "Eventos"

    Private Sub frmCaixaFuncoesMessageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Flat buttons, a one-pixel item height and fixed sizing hide the tab strip, so pages
        ' change only from code.
        tabCtlPrincipal.Appearance = TabAppearance.FlatButtons
        tabCtlPrincipal.ItemSize = New Size(0, 1)
        tabCtlPrincipal.SizeMode = TabSizeMode.Fixed

        timerTimeOut.Enabled = True
        timerTimeOut.Start()
    End Sub

    Private Sub timerTimeOut_Tick(sender As Object, e As EventArgs) Handles timerTimeOut.Tick
        tabCtlPrincipal.SelectedTab = tabCtlPrincipal.TabPages("tabMsg")
        lblMsg.Text = String.Format("Notamos que a impressão está demorando, você pode gerar esse relatório na retaguarda.{0}Deseja finalizar sem imprimir? ", vbNewLine)
        If Application.OpenForms.OfType(Of frmCaixaFuncoes).Any Then lblMsg.Text = String.Format("Caixa fechado, porém notamos que a impressão está demorando, você pode gerar esse relatório na retaguarda.{0}Deseja finalizar sem imprimir? ", vbNewLine)
        ' Stopping here shows the prompt once until btnNao_Click restarts the wait.
        timerTimeOut.Stop()
        timerTimeOut.Enabled = False
    End Sub

    Private Sub btnNao_Click(sender As Object, e As EventArgs) Handles btnNao.Click
        tabCtlPrincipal.SelectedTab = tabCtlPrincipal.TabPages("tabLoad")
        timerTimeOut.Start()
        timerTimeOut.Enabled = True
    End Sub

    Private Sub btnSim_Click(sender As Object, e As EventArgs) Handles btnSim.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Métodos Públicos"

    Friend Sub SetEventoClickSim(ByVal eventoClick As EventHandler)
        ' Runs alongside btnSim_Click; each call adds another handler.
        AddHandler Me.btnSim.Click, eventoClick
    End Sub

#End Region

End Class

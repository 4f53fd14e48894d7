' Shows one item row with add and remove buttons; the parent attaches its own click handlers,
' while the row toggles its check mark itself.
Option Strict On

Namespace View.Bar.Touch.Combo
Public Class UC_BarTouchLancamentoComboObservacoesItem

#Region "Inicializacao"

#End Region

#Region "Inicializacao Parametros"

#End Region

#Region "Metodos"

    Public Sub SetDescricaoItem(ByVal descricaoItem As String)
        lblItemDescricao.Text = descricaoItem
        ' Both button Tags hold the description so a shared parent handler can identify the item
        ' from sender.
        btnQuantidadeAdicionar.Tag = descricaoItem
        btnQuantidadeRemover.Tag = descricaoItem
    End Sub

    Friend Sub SetEventoClickAdd(ByVal eventoClick As EventHandler)
        ' Each call adds another handler, so repeated calls run it repeatedly per click.
        AddHandler btnQuantidadeAdicionar.Click, eventoClick
    End Sub

    Friend Sub SetEventoClickDel(ByVal eventoClick As EventHandler)
        AddHandler btnQuantidadeRemover.Click, eventoClick
    End Sub

    Friend Sub SetVisibleCheck(ByVal visible As Boolean)
        imgCheck.Visible = visible
    End Sub

#End Region

#Region "Eventos"

    Private Sub btnQuantidadeAdicionar_Click(sender As Object, e As EventArgs) Handles btnQuantidadeAdicionar.Click
        imgCheck.Visible = True
    End Sub

    Private Sub btnQuantidadeRemover_Click(sender As Object, e As EventArgs) Handles btnQuantidadeRemover.Click
        imgCheck.Visible = False
    End Sub

#End Region

End Class
End Namespace

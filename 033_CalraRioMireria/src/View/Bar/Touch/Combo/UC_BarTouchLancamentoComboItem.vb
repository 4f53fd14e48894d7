' A touch control for one item of a combo option, showing its description, price and quantity and
' letting the user change the quantity by plus/minus buttons or a numeric keypad dialog. Increases
' and keypad edits pass through SetQuantidadeItemCombo, which checks the option limit held in the
' Tag of the current detail button and writes the value to ComboItemSelecionado. After each change
' it raises AtualizarInformacoesComboEvent, with the matching button as sender, so the parent can
' refresh.
Option Compare Text

Imports CalraRio.Mireria.Pedido
Imports CalraRio.Mireria.Util

Namespace View.Bar.Touch.Combo
Public Class UC_BarTouchLancamentoComboItem
    ''' <summary>
    ''' Must be set before any quantity change, since each change writes its Quantidade.
    ''' </summary>
    Friend ComboItemSelecionado As LancamentoComboOpcaoItemViewModel
    Friend ComboOpcaoSelecionada As LancamentoComboOpcaoViewModel
    ''' <summary>
    ''' Its Tag must hold the LancamentoComboOpcaoViewModel whose limits SetQuantidadeItemCombo
    ''' checks.
    ''' </summary>
    Friend UC_BotaoTextoComDetalhesAtual As Global.CalraRio.Mireria.Util.Controles.UC_BotaoTextoComDetalhes
#Region "Global Events"
    Private Sub btnQuantidadeAdicionar_Click(sender As Object, e As EventArgs) Handles btnQuantidadeAdicionar.Click
        ' Unlike removal, there is no guard here, so empty or non-numeric text makes Double.Parse
        ' throw.
        Dim valorQuantidade = Double.Parse(txtQuantidade.Text)

        valorQuantidade = valorQuantidade + 1
        SetQuantidadeItemCombo(valorQuantidade)
        ' The event fires even when SetQuantidadeItemCombo rejected the new value.
        DispararEventoAtualizarInfoCombo(btnQuantidadeAdicionar)
    End Sub

    Private Sub btnQuantidadeRemover_Click(sender As Object, e As EventArgs) Handles btnQuantidadeRemover.Click
        If String.IsNullOrEmpty(txtQuantidade.Text) = True Then Return
        If txtQuantidade.Text.Equals("0") = True Then Return

        Dim valorQuantidade = Double.Parse(txtQuantidade.Text)

        ' Lowering cannot break the maximum, so the limit check is skipped and the value is
        ' written directly.
        valorQuantidade = valorQuantidade - 1
        txtQuantidade.Text = valorQuantidade
        ComboItemSelecionado.Quantidade = valorQuantidade
        DispararEventoAtualizarInfoCombo(btnQuantidadeRemover)
    End Sub

    Private Sub txtQuantidade_Click(sender As Object, e As EventArgs) Handles txtQuantidade.Click
        Try
            Dim quantidadeAtual = txtQuantidade.Text

            Dim textoJanela As String
            ' If the option is Nothing or its maximum is zero, the condition is not true and the
            ' text omits the maximum.
            If (ComboOpcaoSelecionada?.QuantidadeMaximaItens > 0) Then
                textoJanela = $"Escolhido {ComboOpcaoSelecionada?.QuantidadeSelecionada} de {ComboOpcaoSelecionada?.QuantidadeMaximaItens}"
            Else
                textoJanela = $"Escolhido {ComboOpcaoSelecionada?.QuantidadeSelecionada}"
            End If

            Dim frmTeclado As New frmTecladoNumericoToCombo(txtQuantidade.Text, ComboOpcaoSelecionada.Descricao, ComboItemSelecionado.Descricao, textoJanela, False)
            If frmTeclado.ShowDialog() = DialogResult.OK Then
                Dim valorEditado As String = frmTeclado.TextoEditado

                ' Non-numeric and negative input both become 0.
                If Not IsNumeric(valorEditado) Then
                    valorEditado = 0
                End If

                If valorEditado < 0 Then
                    valorEditado = 0
                End If

                SetQuantidadeItemCombo(valorEditado)
                ' The direction of the change picks the sender; an unchanged value is reported as
                ' a removal.
                If CDbl(valorEditado) > CDbl(quantidadeAtual) Then
                    DispararEventoAtualizarInfoCombo(btnQuantidadeAdicionar)
                Else
                    DispararEventoAtualizarInfoCombo(btnQuantidadeRemover)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erro", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region
#Region "Internal Function"
    ''' <summary>
    ''' Walks up the parent chain recursively, returning Nothing if no UC_BarTouchLancamentoCombo
    ''' ancestor exists.
    ''' </summary>
    Private Function GetUcLancamentoCombo(control As Control) As UC_BarTouchLancamentoCombo
        If control.Parent Is Nothing Then Return Nothing

        If TypeOf control.Parent Is UC_BarTouchLancamentoCombo Then
            Return control.Parent
        End If

        Return GetUcLancamentoCombo(control.Parent)
    End Function

    Friend Function GetOpcaoSelecionadaAtualCombo() As LancamentoComboOpcaoViewModel
        Return UC_BotaoTextoComDetalhesAtual.Tag
    End Function

    Private Sub SetQuantidadeItemCombo(valorCampo As Double)
        ' Subtracting this item's shown quantity leaves what the other items use. Example: maximum
        ' 3, option total 2 with this item at 1, so others use 1; a new value of 3 gives 4 and is
        ' rejected, while 2 gives 3 and is accepted.
        Dim quantidadeSelecionada As Double = GetOpcaoSelecionadaAtualCombo().QuantidadeSelecionada - txtQuantidade.Text
        Dim quantidadeMaxima As Integer = GetOpcaoSelecionadaAtualCombo().QuantidadeMaximaItens

        ' A maximum of zero means no limit.
        If valorCampo + quantidadeSelecionada > quantidadeMaxima And quantidadeMaxima > 0 Then Return

        txtQuantidade.Text = valorCampo
        ComboItemSelecionado.Quantidade = valorCampo
    End Sub

    Friend Sub SetDescricaoItem(descricaoItem As String)
        Me.lblItemDescricao.Text = descricaoItem
    End Sub

    Friend Sub SetValorItem(valorItem As Double)
        Me.lblItemValor.Text = valorItem.ToString("N2")
    End Sub

    ''' <summary>
    ''' Only sets the text; neither the view model nor the event is touched.
    ''' </summary>
    Friend Sub SetQuantidadeItem(quantidadeItem As Double)
        Me.txtQuantidade.Text = quantidadeItem
    End Sub
#End Region
#Region "Event to control the User Control parent"
    Public Event AtualizarInformacoesComboEvent As EventHandler
    Friend Sub SetEventAtualizarInformacoesCombo(eventoClick As EventHandler)
        ' Each call adds another handler, so calling it twice makes the handler run twice.
        AddHandler AtualizarInformacoesComboEvent, eventoClick
    End Sub
    Friend Sub DispararEventoAtualizarInfoCombo(sender As Object)
        RaiseEvent AtualizarInformacoesComboEvent(sender, EventArgs.Empty)
    End Sub
#End Region
End Class
End Namespace

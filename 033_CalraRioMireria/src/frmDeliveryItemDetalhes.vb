' Fills a form with the details of one delivery item given to its constructor: code, quantity,
' description, notes, and two grids of sub-items. The constructor stores the item, the Load
' handler calls CarregarDados to fill the controls, and Escape closes the form. An error while
' loading is reported and the form closes.
Imports Alrarel.BarraDeTitulo
Imports Alrarel.SoftDelivery
Imports CalraRio.Mireria.Delivery
Imports CalraRio.Mireria.Delivery.ViewModel
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.Localizacao
Imports Mireria.DataManager.Modelo

Public Class frmDeliveryItemDetalhes

    ''' <summary>
    ''' Set only by the constructor; CarregarDados closes the form when it is Nothing.
    ''' </summary>
    Dim deliveryItem As DeliveryItem

    Sub New(deliveryItem As DeliveryItem)
        InitializeComponent()
        Me.deliveryItem = deliveryItem
    End Sub

    Private Sub frmDeliveryItemDetalhes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarDados()
    End Sub

    Private Sub frmDeliveryItemDetalhes_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        Else

        End If
    End Sub

    Private Sub CarregarDados()
        Try

            If deliveryItem Is Nothing Then
                Me.Close()
                Exit Sub
            End If

            lblCodigoExibicao.Text = DeliveryUtils.GetLabelCodigoExibicaoProduto(True, False)

            lblCodigo.Text = deliveryItem.CodigoExibicao
            lblQuantidade.Text = DeliveryUtils.FormatQuantidade(deliveryItem.Quantidade)
            lblDescricao.Text = deliveryItem.Descricao
            TextBoxObservacoes.Text = deliveryItem.Observacoes

            ' With flavours present, the first grid lists flavours then accompaniments under
            ' "Sabores"; two flavours and one accompaniment give three rows, flavours first.
            If deliveryItem.Sabores().Any() Then
                lblTituloAcompanhamento.Text = "Sabores"

                Dim newPizzaRows = New List(Of DeliveryItemDetalhesAcompanhamentoGridRow)
                deliveryItem.Sabores().ForEach(Sub(s) newPizzaRows.Add(New DeliveryItemDetalhesAcompanhamentoGridRow(s)))
                deliveryItem.Acompanhamentos().ForEach(Sub(s) newPizzaRows.Add(New DeliveryItemDetalhesAcompanhamentoGridRow(s)))

                DeliveryUtils.DataGridPopulate(DataGridAcompanhamento, newPizzaRows)
            Else
                ' Without flavours the title changes only when the bar module is enabled;
                ' otherwise the label keeps its designer text.
                If MireriaConfig.Modulos_HabilitarBar Then
                    lblTituloAcompanhamento.Text = "Acompanhamentos/Sabores"
                End If

                Dim newRows = New List(Of DeliveryItemDetalhesAcompanhamentoGridRow)
                deliveryItem.Acompanhamentos().ForEach(Sub(s) newRows.Add(New DeliveryItemDetalhesAcompanhamentoGridRow(s)))
                DeliveryUtils.DataGridPopulate(DataGridAcompanhamento, newRows)
            End If

            ' Additions always fill the second grid, whichever branch ran above.
            Dim rows = New List(Of DeliveryItemDetalhesAdicionalGridRow)
            deliveryItem.Adicionais().ForEach(Sub(s) rows.Add(New DeliveryItemDetalhesAdicionalGridRow(s)))
            DeliveryUtils.DataGridPopulate(DataGridAdicionais, rows)

        Catch ex As Exception
            ' A failure partway through filling controls reports the error and closes the form.
            DeliveryUtils.ShowErro(ex, "Não foi possível carregar dados do Item. Erro: ")
            Me.Close()
        End Try
    End Sub

End Class

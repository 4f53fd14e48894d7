' Lets the user edit one delivery item's options, flavours, add-ons and note in a dialog without
' changing the item until confirmed. The constructor clones the item, loading fetches the product
' if none was passed and binds the clone to whichever child controls that product needs, and those
' controls edit the clone. Confirmar copies sub-items, prices, totals and notes from the clone
' back onto the original and returns OK. Cancelar, after a Yes/No prompt, returns Cancel and
' leaves the original as it was. The form stays transparent until loading decides whether it needs
' showing at all.
Imports Alrarel
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo

Public Class frmDeliveryItemEditar

    ''' <summary>
    ''' Product behind the item; if the caller passes Nothing, it is looked up by the item's code
    ''' during loading.
    ''' </summary>
    Private produtoItem As Mercadoria
    ''' <summary>
    ''' Working copy that every child control edits; its values reach the original only in
    ''' Confirmar.
    ''' </summary>
    Private deliveryItemClone As DeliveryItem
    ''' <summary>
    ''' When True, the form is shown even if the product has no options, no add-ons and observation
    ''' is disabled.
    ''' </summary>
    Private _ignorarFlagAdicionalAcompanhamento As Boolean
    ''' <summary>
    ''' The caller's item, untouched before confirmation and exposed afterwards through
    ''' DeliveryItem.
    ''' </summary>
    Private _deliveryItem As DeliveryItem

    Public ReadOnly Property DeliveryItem As DeliveryItem

        Get
            Return _deliveryItem
        End Get

    End Property

    ''' <summary>
    ''' A Nothing item is replaced by a new empty one, so the property and the clone are never
    ''' Nothing.
    ''' </summary>
    Public Sub New(deliveryItem As DeliveryItem, Optional produtoItem As Mercadoria = Nothing, Optional ignorarFlagAdicionalAcompanhamento As Boolean = False)

        InitializeComponent()

        ' Kept invisible so a form that CarregarComponentes closes at once never appears on
        ' screen.
        Me.Opacity = 0

        _ignorarFlagAdicionalAcompanhamento = ignorarFlagAdicionalAcompanhamento

        If deliveryItem Is Nothing Then deliveryItem = New DeliveryItem
        _deliveryItem = deliveryItem

        deliveryItemClone = deliveryItem.Clone()

        If produtoItem IsNot Nothing Then
            Me.produtoItem = produtoItem
        End If

    End Sub

    ''' <summary>
    ''' Any failure while loading, such as an unknown product code, is shown and then closes the
    ''' form.
    ''' </summary>
    Private Sub frmDeliveryItemEditar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            btnFinalizar.Text = "F3 - Confirmar"
            btnCancelar.Text = "Esc - Cancelar"

            'carregar form
            CarregarComponentes()

            DeliveryUtils.SetFormDimention(Me)

        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Esc cancels and F3 confirms, matching the button captions set at load.
    ''' </summary>
    Private Sub frmDeliveryItemEditar_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try

            If e.KeyCode = Keys.Escape Then
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Keys.F3 Then
                Confirmar()
                Exit Sub
            End If

        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub barraTitulo_OnCloseClick(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick
        Try

            Cancelar()

        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Try

            Cancelar()

        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click
        Try

            Confirmar()

        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

#Region "MÉTODOS"

    Private Sub CarregarComponentes()

        Dim produtoTemOpcoes As Boolean
        Dim temAdicionais As Boolean

        If produtoItem Is Nothing Then
            Dim DbContext As New DeliveryContextDB
            produtoItem = DbContext.Produtos.BuscarById(DeliveryItem.Codigo)
        End If

        ' Thrown here and caught by the Load handler, which shows the error and closes the form.
        If produtoItem Is Nothing Then
            Throw New Exception($"Produto de código [{DeliveryItem.Codigo}] não foi encontarado.")
        End If

        lblCodigoExibicao.Text = DeliveryUtils.GetLabelCodigoExibicaoProduto(True, False)
        lblCodigo.Text = DeliveryItem.CodigoExibicao
        lblQuantidade.Text = DeliveryUtils.FormatQuantidade(DeliveryItem.Quantidade)
        lblDescricao.Text = DeliveryItem.Descricao

        'componentes
        produtoTemOpcoes = produtoItem.TemAcompanhamento And produtoItem.QuantidadeAcompanhamentos > 0
        ' Both option controls start visible only when the product has accompaniments with a
        ' positive count; the pizza flag then hides one of them.
        DeliveryItemAcompanhamentoControl1.Visible = produtoTemOpcoes
        DeliveryItemSaborControl1.Visible = produtoTemOpcoes

        'carregar sabor/opções
        If produtoTemOpcoes Then

            ' Pizza products choose flavours using the product's price calculation type, and other
            ' products choose accompaniments; both are capped at QuantidadeAcompanhamentos.
            If produtoItem.Restaurante_Pizza Then
                DeliveryItemSaborControl1.DeliveryItem = deliveryItemClone
                DeliveryItemSaborControl1.QuantidadeMaxima = produtoItem.QuantidadeAcompanhamentos
                DeliveryItemSaborControl1.CalculoPrecoId = produtoItem.Restaurante_TipoCalculo
                DeliveryItemAcompanhamentoControl1.Visible = False
            Else
                DeliveryItemAcompanhamentoControl1.DeliveryItem = deliveryItemClone
                DeliveryItemAcompanhamentoControl1.QuantidadeMaxima = produtoItem.QuantidadeAcompanhamentos
                DeliveryItemSaborControl1.Visible = False
            End If

        End If

        'carregar adicionais
        temAdicionais = produtoItem.PerguntarAdicional
        DeliveryItemAdicionalControl1.Visible = temAdicionais
        If temAdicionais Then
            DeliveryItemAdicionalControl1.DeliveryItem = deliveryItemClone
        End If

        'observação
        If Not produtoTemOpcoes And Not temAdicionais Then
            ' With no option or add-on panel shown, the observation control is widened to 400.
            DeliveryItemObservacaoControl1.Width = 400
        End If
        DeliveryItemObservacaoControl1.DeliveryItem = deliveryItemClone

        'variáveis de ambiente
        If Not MireriaConfig.BAR_HabilitarObservacao And Not produtoTemOpcoes And Not temAdicionais And Not _ignorarFlagAdicionalAcompanhamento Then
            Me.Close()
        Else
            Me.Opacity = 100
        End If

    End Sub

    Private Sub Cancelar()

        ' Only Yes sets Cancel; on No the form stays open and the clone keeps its edits.
        If MessageBox.Show("Deseja realmente cancelar a operação?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub Confirmar()

        'verificar se tem sabor
        If DeliveryItem.Pizza AndAlso deliveryItemClone.Sabores.Count = 0 Then
            DeliveryUtils.ShowInfo("Um ou mais sabores devem ser escolhidos.")
            Exit Sub
        End If

        ' The list is cleared and refilled, so the original keeps its own list object.
        DeliveryItem.SubItens.Clear()
        DeliveryItem.SubItens.AddRange(deliveryItemClone.SubItens)

        DeliveryItem.Preco = deliveryItemClone.Preco
        DeliveryItem.AdicionaisTotal = deliveryItemClone.AdicionaisTotal
        DeliveryItem.Total = deliveryItemClone.Total
        DeliveryItem.Observacoes = deliveryItemClone.Observacoes
        ' Setting DialogResult closes the form when it was opened as a dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK


    End Sub

#End Region

End Class

' Shows a list of preset notes, six per page, and keeps the chosen ones as comma-separated text in
' a box. The constructor reads any current text into the marked list, then fills the first page.
' Each row's add and delete buttons re-read the box, change the marked list and rebuild the text.
' The rebuilt text is then pushed to the ComboSelecionado of the nearest parent
' frmBarTouchLancamentoCombo. This control must sit inside that form before a click or an Enter
' key reaches it.
Option Compare Text

Namespace View.Bar.Touch.Combo
Public Class UC_BarTouchLancamentoComboObservacoes

    Private Const ITENS_POR_PAGINA As Integer = 6 ' variável que recebe a quantidade de itens que sera exibido por página do menu de adicionais

    ''' <summary>
    ''' Mirrors the box text; it is updated on every text change and after each add or delete.
    ''' </summary>
    Friend Observacoes As String
    Private _observacoes As New List(Of String)
    ''' <summary>
    ''' Notes whose rows show a check. It is rebuilt from the box on each click, so text typed by
    ''' hand counts too.
    ''' </summary>
    Private _observacoesMarcadas As New List(Of String)

    ''' <summary>
    ''' One-based number of the page on screen.
    ''' </summary>
    Private _paginacaoItem As Integer = 1

    Private _filtroDescricao As String

    Public Sub New(observacoes As List(Of String), Optional observacoesAtuais As String = "", Optional filtroDescricao As String = "")

        InitializeComponent()

        _observacoes = observacoes
        txtObservacoesDoPrato.Text = observacoesAtuais
        _filtroDescricao = filtroDescricao

        If Not String.IsNullOrEmpty(observacoesAtuais) Then
            ' The list is filled before populateObservacoes runs, so rows already in the text show
            ' checked on the first page.
            _observacoesMarcadas = Split(observacoesAtuais, ", ").ToList
        End If

        SetandoObservacoesPadroes()
        populateObservacoes()

        txtObservacoesDoPrato.Enabled = True
        txtObservacoesDoPrato.ReadOnly = False

        Enabled = True

    End Sub

    Private Sub SetarFocoNoConfirmar(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            GetMainForm(Me).btnContinuar.Focus()
        End If
    End Sub

    Private Sub txtObservacoesDoPrato_TextChanged(sender As Object, e As EventArgs) Handles txtObservacoesDoPrato.TextChanged
        Observacoes = txtObservacoesDoPrato.Text
        ' Removing before adding keeps one KeyUp handler attached, however many times the text
        ' changes.
        RemoveHandler txtObservacoesDoPrato.KeyUp, AddressOf SetarFocoNoConfirmar
        AddHandler txtObservacoesDoPrato.KeyUp, AddressOf SetarFocoNoConfirmar
    End Sub

    ''' <summary>
    ''' Função que seta os dados de observações padronizados para a descrição do item.
    ''' </summary>
    Private Sub SetandoObservacoesPadroes()

        ' A Nothing list becomes an empty one so the paging code can count it; a non-empty list is
        ' kept as given.
        If Not IsNothing(_observacoes) Then
            If _observacoes.Count > 0 Then
                Exit Sub
            End If
        End If

        _observacoes = New List(Of String)


    End Sub

    ''' <summary>
    ''' Função que popula adicionais de acordo com a quantidade de itens passado como parametro paginacao
    ''' </summary>
    ''' <param name="paginacao"></param>
    ''' <remarks></remarks>
    Private Sub populateObservacoes(Optional paginacao As Integer = 0)

        ' A step of 0 redraws from page 1, and 1 or -1 moves one page. On page 1, a step of -1
        ' gives 0 and nothing is redrawn.
        If _paginacaoItem + paginacao <= 0 Then
            Exit Sub
        End If

        If IsNothing(_observacoes) Then
            Exit Sub
        End If

        Dim listaObservacoes As List(Of String) = _observacoes 'indica como será a paginação exibição dos adicionais
        'verifica texto informado no campo descrição para busca dinamica
        If _filtroDescricao.Count >= 3 Then
            listaObservacoes = _observacoes.Where(Function(o) o.ToLower.Contains(_filtroDescricao.ToLower)).ToList
        End If

        ' Counts only the notes that pass the filter and rounds the page count up, so paging down
        ' stops at the last filled page.
        If Math.Ceiling(listaObservacoes.Count / ITENS_POR_PAGINA) <= _paginacaoItem And paginacao > 0 Then 'obtém divisão da paginação
            Exit Sub
        End If

        ' With 14 matching notes there are 3 pages, so a step down from page 3 exits above and the
        ' page stays at 3.
        _paginacaoItem += paginacao  'paginacao soma de acordo com o passado no parametro

        If paginacao = 0 Then
            _paginacaoItem = 1
        End If

        Dim inicio As Integer = 0
        ZerarItens()  'zera os itens antes de popular

        ' Page 2 starts at index 6. The loop spans 6 to 12, but the position count stops after six
        ' rows, and the first missing index ends the page early.
        inicio = (ITENS_POR_PAGINA * _paginacaoItem) - ITENS_POR_PAGINA


        Dim posicaoNaPagina As Integer = 1

        For i As Integer = inicio To inicio + ITENS_POR_PAGINA

            If Not (listaObservacoes.ElementAtOrDefault(i) Is Nothing) And posicaoNaPagina <= ITENS_POR_PAGINA Then

                Dim item As UC_BarTouchLancamentoComboObservacoesItem

                item = GetControle(listaObservacoes(i))

                pnlObservacoes.Controls.Add(item)
                posicaoNaPagina += 1

            Else
                Exit For
            End If

        Next



    End Sub

    Private Sub ZerarItens()

        ' The rows are gathered before Clear, because Clear only detaches them; they are disposed
        ' here.
        Dim itensAntigos = pnlObservacoes.Controls.OfType(Of UC_BarTouchLancamentoComboObservacoesItem)().ToList()
        pnlObservacoes.Controls.Clear() 'limpa o flow
        For Each itemAntigo In itensAntigos
            itemAntigo.Dispose()
        Next

        tblLayoutTituloColunas.Size = New Size(pnlObservacoes.Width, tblLayoutTituloColunas.Height)
        tblLayoutTituloColunas.Visible = True

        ' The column header is re-added first so it stays on top of every page.
        pnlObservacoes.Controls.Add(tblLayoutTituloColunas)

    End Sub

    Private Function GetControle(item As String) As UC_BarTouchLancamentoComboObservacoesItem
        Dim ClickAdd As EventHandler =
        Sub(senderEvento As Object, eEvento As EventArgs)
            Opcao_ClickAdd(senderEvento, eEvento)
        End Sub
        Dim ClickDel As EventHandler =
        Sub(senderEvento As Object, eEvento As EventArgs)
            Opcao_ClickDel(senderEvento, eEvento)
        End Sub

        Dim control As New UC_BarTouchLancamentoComboObservacoesItem

        control.SetDescricaoItem(item)
        control.Size = New Size(pnlObservacoes.Width, control.Height)
        control.Margin = New Padding(0)
        control.Padding = New Padding(0)
        control.BorderStyle = BorderStyle.FixedSingle

        control.SetEventoClickAdd(ClickAdd)
        control.SetEventoClickDel(ClickDel)

        ' A row is checked only when its exact text is in the marked list.
        control.SetVisibleCheck(_observacoesMarcadas.Contains(item))

        Return control

    End Function

    Private Sub Opcao_ClickAdd(senderEvento As Object, eEvento As EventArgs)

        Dim Button As Button = senderEvento
        ' The box's text, notes typed in it included, is what is kept.
        _observacoesMarcadas = txtObservacoesDoPrato.Text.Split({", "}, StringSplitOptions.RemoveEmptyEntries).ToList

        If Not String.IsNullOrEmpty(txtObservacoesDoPrato.Text) Then
            ' Deleting first means a note already listed is not doubled; it moves to the end.
            ' Delete re-splits the box and replaces the list parsed above.
            Opcao_ClickDel(senderEvento, eEvento)
        End If

        _observacoesMarcadas.Add($"{Button.Tag}")

        PopularObservacoesRetorno()

    End Sub

    Private Sub Opcao_ClickDel(senderEvento As Object, eEvento As EventArgs)

        Dim button As Button = senderEvento
        _observacoesMarcadas = txtObservacoesDoPrato.Text.Split({", "}, StringSplitOptions.RemoveEmptyEntries).ToList

        ' Only the first matching entry is removed. The button's Tag is taken as the note text.
        _observacoesMarcadas.Remove(button.Tag)

        PopularObservacoesRetorno()

    End Sub

    Private Sub PopularObservacoesRetorno()

        ' ["A","B"] becomes "A, B"; a separator is added only when a next entry exists.
        txtObservacoesDoPrato.Text = ""

        For i As Integer = 0 To _observacoesMarcadas.Count - 1
            txtObservacoesDoPrato.Text &= $"{_observacoesMarcadas(i)}"
            If _observacoesMarcadas.ElementAtOrDefault(i + 1) IsNot Nothing Then
                txtObservacoesDoPrato.Text &= $", "
            End If
        Next

        Observacoes = txtObservacoesDoPrato.Text
        GetMainForm(Me).ComboSelecionado.ObservacoesSelecionadas = Observacoes

    End Sub

    Private Sub btnItensParaCima_Click(sender As Object, e As EventArgs) Handles btnItensParaCima.Click
        populateObservacoes(-1)
    End Sub

    Private Sub btnItensParaBaixo_Click(sender As Object, e As EventArgs) Handles btnItensParaBaixo.Click
        populateObservacoes(1)
    End Sub

    Private Function GetMainForm(control As Control) As frmBarTouchLancamentoCombo

        ' Walks up the parents until the form is found, or returns Nothing at the top.
        If control.Parent Is Nothing Then
            Return Nothing
        ElseIf TypeOf control.Parent Is frmBarTouchLancamentoCombo Then
            Return control.Parent
        Else
            Return GetMainForm(control.Parent)
        End If

    End Function

End Class
End Namespace

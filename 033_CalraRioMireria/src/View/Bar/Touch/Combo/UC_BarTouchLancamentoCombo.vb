' Lets a touch-screen user build one combo, or its add-ons when created in add-on mode, by paging
' through option buttons eight at a time, picking an option to page through its items five at a
' time, and changing item quantities in item rows. The option list passed to the constructor is
' shared state: item rows change its quantities and order through the AtualizarInformacoesCombo
' callback. PopularListView then copies that list into the parent form's ComboSelecionado and
' rebuilds the summary list and the total from that combo. Option buttons are painted orange or
' ControlDark from their selected count against their minimum, and the current one gets an indigo
' border. Option Compare Text makes the = string comparisons here case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports CalraRio.Mireria.Util.Controles

Namespace View.Bar.Touch.Combo
Public Class UC_BarTouchLancamentoCombo
    ''' <summary>
    ''' Eight option buttons per page; the fill loops run nine indexes, but a counter stops them at
    ''' eight.
    ''' </summary>
    Const OPCOES_POR_PAGINA As Integer = 8
    ''' <summary>
    ''' Five item rows per page, counted the same way as option buttons.
    ''' </summary>
    Const ITENS_POR_PAGINA As Integer = 5
    ''' <summary>
    ''' Holds the same list reference as _lancamentoComboOpcoes and is reassigned after each
    ''' quantity change, so readers see the edits made in place.
    ''' </summary>
    Public OpcoesSelecionadas As List(Of LancamentoComboOpcaoViewModel)
    ''' <summary>
    ''' Set whenever an option becomes current; item rows receive it as ComboOpcaoSelecionada when
    ''' they are built.
    ''' </summary>
    Public OpcaoSelecionadaAtual As LancamentoComboOpcaoViewModel
    Private _precoFinal As Double
    Private _precoFixo As Double
    ''' <summary>
    ''' Option buttons of the current page, kept so they can be disposed before the next page is
    ''' built.
    ''' </summary>
    Private _opcoesVisiveis As List(Of UC_BotaoTextoComDetalhes) = New List(Of UC_BotaoTextoComDetalhes)
    ''' <summary>
    ''' Chooses whether PopularListView writes to the combo's Adicionais or its Opcoes, and removes
    ''' the "(Opcional)" suffix from captions.
    ''' </summary>
    Private _isAdicionais As Boolean
    ''' <summary>
    ''' Shared by all instances: bold for option headers in the summary list, regular for item rows.
    ''' </summary>
    Private Shared ReadOnly _fonteTituloSelecionado As New Font("Courier New", 9, FontStyle.Bold)
    Private Shared ReadOnly _fonteItemSelecionado As New Font("Courier New", 8)

    ''' <summary>
    ''' Returns the total from the last PopularListView run, not a fresh calculation.
    ''' </summary>
    Public ReadOnly Property PrecoFinal As Double
        Get
            Return _precoFinal
        End Get
    End Property

    Public ReadOnly Property PrecoFixo As Double
        Get
            Return _precoFixo
        End Get
    End Property

    ''' <summary>
    ''' The filter takes effect only from three characters. PopularListView returns at once here
    ''' because a control still under construction has no parent form; the Load handler runs it
    ''' again once the control is on the form.
    ''' </summary>
    Sub New(lancamentoComboOpcoes As List(Of LancamentoComboOpcaoViewModel), Optional ByVal isAdicionais As Boolean = False, Optional ByVal filtroDescricao As String = "")

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        _isAdicionais = isAdicionais
        _lancamentoComboOpcoes = lancamentoComboOpcoes
        _filtroDescricao = filtroDescricao
        PopulateOpcoesInicializar()
        PopularListView()
        ' Shares the constructor's list reference rather than copying it.
        OpcoesSelecionadas = _lancamentoComboOpcoes

    End Sub


    ''' <summary>
    ''' Clears any selection as soon as it happens, so the summary list is display-only.
    ''' </summary>
    Private Sub lvwSelecionados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwSelecionados.SelectedIndexChanged
        For Each item As ListViewItem In DirectCast(sender, ListView).SelectedItems
            item.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' ParentForm exists by now, so the summary and total can be built, and the Continue button is
    ''' set for the current state.
    ''' </summary>
    Private Sub UC_BarTouchLancamentoCombo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopularListView()
        AtualizarControlesFormPrincipal(sender)

    End Sub

    ''' <summary>
    ''' The list being edited; its option and item objects are changed in place by the quantity
    ''' handlers.
    ''' </summary>
    Private _lancamentoComboOpcoes As List(Of LancamentoComboOpcaoViewModel)
    ''' <summary>
    ''' Option whose items are shown; PaginarItens reads its Itens, and the quantity handlers find
    ''' it in the list with Equals.
    ''' </summary>
    Private _comboOpcaoSelecionada As LancamentoComboOpcaoViewModel = New LancamentoComboOpcaoViewModel
    ''' <summary>
    ''' Current option button; each item row receives it so the quantity callbacks can refresh that
    ''' button.
    ''' </summary>
    Private _ctl_uc_BotaoTextoComDetalhes_Atual As UC_BotaoTextoComDetalhes
    ''' <summary>
    ''' Option and item page numbers are 1-based.
    ''' </summary>
    Private _paginacaoGrupo As Integer = 1
    Private _paginacaoItem As Integer = 1
    Private _filtroDescricao As String

    ''' <summary>
    ''' Moves the option page by paginacao (-1, 0 or +1), rebuilds the buttons and makes the first
    ''' one current. The guard refuses a move to page 0, and a null or empty list leaves the panel
    ''' untouched.
    ''' </summary>
    Private Sub PopulateOpcoesInicializar(Optional paginacao As Integer = 0)

        If _paginacaoGrupo + paginacao <= 0 Then Exit Sub

        If (_lancamentoComboOpcoes Is Nothing) Then
            Exit Sub
        End If

        If (_lancamentoComboOpcoes.Count = 0) Then
            Exit Sub
        End If

        Dim opcoesFiltradas = _lancamentoComboOpcoes
        ' Count() counts characters, so one- or two-character filters are ignored; matching on
        ' CampoPesquisa is case-insensitive.
        If _filtroDescricao.Count() >= 3 Then
            opcoesFiltradas = opcoesFiltradas.Where(Function(o) o.CampoPesquisa.ToLower().Contains(_filtroDescricao.ToLower())).ToList()
        End If

        ' Forward paging stops once the current page reaches the filtered count divided by 8.
        ' For example, 17 options give 2.125, so page 3 is the last; with 16 options page 2 is the
        ' last.
        If (Convert.ToDecimal(opcoesFiltradas.Count / OPCOES_POR_PAGINA) <= Convert.ToDecimal(_paginacaoGrupo.ToString("0.00"))) And (paginacao > 0) Then
            Exit Sub
        End If

        ' The page number changes only after both guards have passed.
        _paginacaoGrupo += paginacao

        Dim indexItemInicial = 0
        ' First index of the page, e.g. page 2 starts at 8*2-8 = 8.
        indexItemInicial = (OPCOES_POR_PAGINA * _paginacaoGrupo) - OPCOES_POR_PAGINA
        Dim contador = 1
        Dim ctlComboOpcao As UC_BotaoTextoComDetalhes

        ' Old buttons are disposed first because Controls.Clear only detaches them.
        For Each ctlOpcaoAntiga In _opcoesVisiveis
            ctlOpcaoAntiga.Dispose()
        Next
        _opcoesVisiveis.Clear()
        pnlOpcoes.Controls.Clear()

        For i = indexItemInicial To (indexItemInicial + OPCOES_POR_PAGINA)

            ' ElementAtOrDefault gives Nothing past the end, so a short page stops early, e.g. 10
            ' options on page 2 add only indexes 8 and 9.
            If Not (opcoesFiltradas.ElementAtOrDefault(i) Is Nothing) And (contador <= OPCOES_POR_PAGINA) Then
                ctlComboOpcao = GetControle(opcoesFiltradas(i))
                _opcoesVisiveis.Add(ctlComboOpcao)
                pnlOpcoes.Controls.Add(ctlComboOpcao)
                contador += 1
            Else
                Exit For
            End If

        Next

        ' MarcarPrimeiraOpcao reads Controls(0), so it is skipped when the filter leaves no
        ' options.
        If pnlOpcoes.Controls.Count > 0 Then
            MarcarPrimeiraOpcao()
        End If

    End Sub

    ''' <summary>
    ''' Builds one option button whose click handler captures its option, and stores that option in
    ''' Tag, where the colour and quantity code reads it back.
    ''' </summary>
    Private Function GetControle(item As LancamentoComboOpcaoViewModel) As UC_BotaoTextoComDetalhes
        ' Runs before the colour checks because GetTextoDetalhe recomputes QuantidadeSelecionada,
        ' which those checks compare.
        Dim textoDetalhe As String = GetTextoDetalhe(item)
        Dim comboOpcao As New UC_BotaoTextoComDetalhes()
        comboOpcao.SetTitulo(item.Descricao)
        comboOpcao.SetDetalhe(textoDetalhe)
        comboOpcao.SetEventoClick(Sub(sender, e) Opcao_Click(sender, e, item))
        comboOpcao.Margin = New Padding(3)
        comboOpcao.Size = New Size(172, 47)
        comboOpcao.Tag = item

        'Se a quantidade mínima de itens para o combo for <= a quantidade selecionada, então bloqueia a edição do combo
        Dim corComboHabilitado As Color = Color.Orange
        Dim corComboBloqueado As Color = Color.Orange


        ' Each button built overwrites this; after a page is filled, MarcarPrimeiraOpcao replaces
        ' it with the first button's option.
        _comboOpcaoSelecionada = item

        ' Orange stays only while a required minimum is unmet: minimum 2 with 1 chosen stays
        ' orange, 2 chosen turns ControlDark, and minimum 0 is always ControlDark.
        If (item.QuantidadeSelecionada >= item.QuantidadeMinimaItens) And (item.QuantidadeMinimaItens > 0) Then
            corComboHabilitado = SystemColors.ControlDark
            corComboBloqueado = SystemColors.ControlDark
        End If

        If (item.QuantidadeMinimaItens = 0) Then
            corComboHabilitado = SystemColors.ControlDark
            corComboBloqueado = SystemColors.ControlDark
        End If


        comboOpcao.SetCorDeFundo(corComboHabilitado)
        comboOpcao.SetCorDaBorda(corComboBloqueado)

        Return comboOpcao
    End Function

    ''' <summary>
    ''' Besides building the caption, writes the sum of item quantities into QuantidadeSelecionada,
    ''' so every call refreshes that count.
    ''' </summary>
    Private Function GetTextoDetalhe(comboOpcaoViewModel As LancamentoComboOpcaoViewModel) As String
        Dim textoDetalhe As String

        If IsNothing(comboOpcaoViewModel) Then
            textoDetalhe = "Escolhido 0 de 0"
        Else


            comboOpcaoViewModel.QuantidadeSelecionada = comboOpcaoViewModel.Itens.Sum(Function(i) i.Quantidade)
            If comboOpcaoViewModel.QuantidadeMaximaItens = 0 Then
                textoDetalhe = $"Escolhido {comboOpcaoViewModel.QuantidadeSelecionada}"
            Else
                Dim maximo = comboOpcaoViewModel.QuantidadeMaximaItens
                ' With 3 chosen, maximum 4 and minimum 0 this gives "Escolhido 3 de 4 (Opcional)";
                ' a maximum of 0 drops the "de" part.
                textoDetalhe = $"Escolhido {comboOpcaoViewModel.QuantidadeSelecionada} de {maximo} {IIf(comboOpcaoViewModel.QuantidadeMinimaItens = 0, "(Opcional)", "")}"
                If _isAdicionais Then
                    textoDetalhe = $"Escolhido {comboOpcaoViewModel.QuantidadeSelecionada} de {maximo}"
                End If

            End If
        End If
        Return textoDetalhe
    End Function

    ''' <summary>
    ''' Repaints every button on the page from its Tag counts, then marks the clicked one with an
    ''' indigo border and makes it current. The sender may be the button itself or a control three
    ''' levels inside it; any other sender ends the handler after the repaint.
    ''' </summary>
    Private Sub Opcao_Click(sender As Object, e As EventArgs, opcaoSelecionada As LancamentoComboOpcaoViewModel)
        Dim ucBotaoTextoComDetalhes As UC_BotaoTextoComDetalhes

        For Each comboOpcao In pnlOpcoes.Controls
            Dim comboOpcaoAtual As UC_BotaoTextoComDetalhes
            comboOpcaoAtual = comboOpcao
            comboOpcaoAtual.SetCorDaBorda(Color.Orange)
            comboOpcaoAtual.SetCorDeFundo(Color.Orange)
            ' Tag is read late-bound and must hold an option view model; here a met minimum turns
            ' ControlDark only when the maximum is above 0.
            If (comboOpcaoAtual.Tag.QuantidadeSelecionada >= comboOpcaoAtual.Tag.QuantidadeMinimaItens) And (comboOpcaoAtual.Tag.QuantidadeMaximaItens > 0) Then
                comboOpcaoAtual.SetCorDaBorda(SystemColors.ControlDark)
                comboOpcaoAtual.SetCorDeFundo(SystemColors.ControlDark)
            End If
            If comboOpcaoAtual.Tag.QuantidadeMinimaItens = 0 Then
                comboOpcaoAtual.SetCorDaBorda(SystemColors.ControlDark)
                comboOpcaoAtual.SetCorDeFundo(SystemColors.ControlDark)
            End If
        Next

        If TypeOf DirectCast(sender, Control) Is UC_BotaoTextoComDetalhes Then
            ucBotaoTextoComDetalhes = DirectCast(sender, Control)
            ucBotaoTextoComDetalhes.SetCorDaBorda(Color.Indigo)
        End If

        If IsNothing(ucBotaoTextoComDetalhes) Then
            ' Clicks on inner parts of the button arrive from a control whose third parent is the
            ' button.
            If TypeOf DirectCast(sender, Control).Parent.Parent.Parent Is UC_BotaoTextoComDetalhes = False Then
                Exit Sub
            End If
        End If


        If IsNothing(ucBotaoTextoComDetalhes) Then
            ucBotaoTextoComDetalhes = DirectCast(DirectCast(sender, Control).Parent.Parent.Parent, UC_BotaoTextoComDetalhes)
        End If


        ' A full option, e.g. 4 chosen of maximum 4, is filled ControlDark.
        If (opcaoSelecionada.QuantidadeSelecionada >= opcaoSelecionada.QuantidadeMaximaItens) And (opcaoSelecionada.QuantidadeMaximaItens > 0) Then
            ucBotaoTextoComDetalhes.SetCorDeFundo(SystemColors.ControlDark)
        End If


        ucBotaoTextoComDetalhes.SetCorDaBorda(Color.Indigo)

        _ctl_uc_BotaoTextoComDetalhes_Atual = ucBotaoTextoComDetalhes
        _comboOpcaoSelecionada = opcaoSelecionada
        OpcaoSelecionadaAtual = opcaoSelecionada

        ' Passing 0 resets the item page to 1 for the option just chosen.
        PaginarItens(0)

    End Sub

    ''' <summary>
    ''' Makes the first button on the page current the way a click does, but does not repaint the
    ''' others because they were just built.
    ''' </summary>
    Private Sub MarcarPrimeiraOpcao()
        Dim ctlBase As Control
        Dim ucTextoComDetalhe As UC_BotaoTextoComDetalhes

        ctlBase = pnlOpcoes.Controls.Item(0)

        If (IsNothing(ctlBase)) Then Exit Sub

        ucTextoComDetalhe = DirectCast(ctlBase, UC_BotaoTextoComDetalhes)

        ucTextoComDetalhe.SetCorDaBorda(Color.Indigo)

        _ctl_uc_BotaoTextoComDetalhes_Atual = ucTextoComDetalhe
        _comboOpcaoSelecionada = ucTextoComDetalhe.Tag
        OpcaoSelecionadaAtual = ucTextoComDetalhe.Tag

        PaginarItens(0)

    End Sub

    ''' <summary>
    ''' Disposes only item rows; the column header table is detached by Clear without being disposed
    ''' and is added back first, at the same 543 width as the rows.
    ''' </summary>
    Private Sub ZerarItens()
        For Each ctlItemAntigo In pnlItens.Controls.OfType(Of UC_BarTouchLancamentoComboItem)().ToList()
            ctlItemAntigo.Dispose()
        Next
        pnlItens.Controls.Clear()
        tblLayoutTituloColunas.Size = New Size(543, tblLayoutTituloColunas.Height)
        tblLayoutTituloColunas.Visible = True
        pnlItens.Controls.Add(tblLayoutTituloColunas)
    End Sub

    ''' <summary>
    ''' Moves the current option's item page by paginacao, or resets it to page 1 when paginacao is
    ''' 0, and rebuilds the rows. Filtering uses MercadoriaNomeCompleto and again starts at three
    ''' characters.
    ''' </summary>
    Private Sub PaginarItens(paginacao As Integer)
        If _paginacaoItem + paginacao <= 0 Then Exit Sub

        Dim comboOpcao = _comboOpcaoSelecionada
        Dim itens = comboOpcao.Itens
        If _filtroDescricao.Count() >= 3 Then
            itens = itens.Where(Function(o) o.MercadoriaNomeCompleto.ToLower().Contains(_filtroDescricao.ToLower())).ToList()
        End If

        ' Forward paging stops when the current page reaches Itens.Count / 5, counted after
        ' filtering. For example, 12 items give 2.4, so page 3 is the last.
        If ((itens.Count / ITENS_POR_PAGINA) <= _paginacaoItem) And (paginacao > 0) Then
            Exit Sub
        End If

        _paginacaoItem += paginacao
        If (paginacao = 0) Then _paginacaoItem = 1

        Dim indexItemInicial = 0
        ' Page 3 starts at index 5*3-5 = 10.
        indexItemInicial = (ITENS_POR_PAGINA * _paginacaoItem) - ITENS_POR_PAGINA
        Dim contador = 1

        ZerarItens()

        For i = indexItemInicial To (indexItemInicial + ITENS_POR_PAGINA)

            ' As with options, the loop stops at the first missing index or after five rows.
            If Not (itens.ElementAtOrDefault(i) Is Nothing) And (contador <= ITENS_POR_PAGINA) Then
                Dim item = itens(i)
                Dim ctlComboItem = GetControleItem(item)
                pnlItens.Controls.Add(ctlComboItem)
                contador += 1
            Else
                Exit For
            End If

        Next


    End Sub

    ''' <summary>
    ''' Each row carries its item, the current option, the current option button and the callback;
    ''' the quantity handlers later find the row from the clicked button and use these references.
    ''' </summary>
    Private Function GetControleItem(item As LancamentoComboOpcaoItemViewModel) As UC_BarTouchLancamentoComboItem
        Dim ctlComboOpcao = _ctl_uc_BotaoTextoComDetalhes_Atual
        Dim ctlComboItem As UC_BarTouchLancamentoComboItem = New UC_BarTouchLancamentoComboItem
        ctlComboItem.SetDescricaoItem(item.Descricao)
        ctlComboItem.SetValorItem(item.Preco)
        ctlComboItem.SetQuantidadeItem(item.Quantidade)
        ctlComboItem.SetEventAtualizarInformacoesCombo(AddressOf AtualizarInformacoesCombo)
        ctlComboItem.ComboItemSelecionado = item
        ctlComboItem.ComboOpcaoSelecionada = OpcaoSelecionadaAtual
        ctlComboItem.UC_BotaoTextoComDetalhesAtual = ctlComboOpcao
        ctlComboItem.Size = New Size(543, ctlComboItem.Height)


        Return ctlComboItem
    End Function

    ''' <summary>
    ''' Callback from an item row's quantity buttons. The add or remove branch copies the row's
    ''' quantity into the list first, and only then are the button's count, caption and colour and
    ''' the form's Continue button refreshed from that state. Any sender name other than
    ''' btnQuantidadeAdicionar is handled as a removal.
    ''' </summary>
    Private Sub AtualizarInformacoesCombo(senderEvento As Object, eEvento As EventArgs)
        If senderEvento.Name = "btnQuantidadeAdicionar" Then
            Opcao_ClickAdicionar(senderEvento, eEvento)
        Else
            Opcao_ClickRemover(senderEvento, eEvento)
        End If
        CalcularQuantidadeSelecionada(senderEvento)
        AtualizarControleOpcoesCombo(senderEvento)
        AtualizarControlesFormPrincipal(senderEvento)
    End Sub

    ''' <summary>
    ''' The clicked button sits three levels below its item row; the item is found by Id inside the
    ''' option that equals _comboOpcaoSelecionada.
    ''' </summary>
    Private Sub Opcao_ClickRemover(senderEvento As Object, eEvento As EventArgs)
        Dim btn As Button = senderEvento
        Dim ctlItemCombo As UC_BarTouchLancamentoComboItem = btn.Parent.Parent.Parent
        Dim itemSelecionado = ctlItemCombo.ComboItemSelecionado

        Dim comboItemAtual = _lancamentoComboOpcoes.FirstOrDefault(Function(l) l.Equals(_comboOpcaoSelecionada)).Itens.FirstOrDefault(Function(i) i.Id.Equals(itemSelecionado.Id))
        comboItemAtual.Quantidade = itemSelecionado.Quantidade

        ' Resetting Ordem means a later add puts the item last in the summary order again.
        If comboItemAtual.Quantidade = 0 Then
            comboItemAtual.Ordem = 0
        End If

        OpcoesSelecionadas = _lancamentoComboOpcoes
        ' Rewrites the form combo's list and rebuilds the summary and total.
        PopularListView()


    End Sub

    ''' <summary>
    ''' Copies the row's new quantity into the matching item and, when the item had no order yet,
    ''' gives it the next order after the highest one already chosen.
    ''' </summary>
    Private Sub Opcao_ClickAdicionar(senderEvento As Object, eEvento As EventArgs)
        Dim btn As Button = senderEvento
        Dim ctlItemCombo As UC_BarTouchLancamentoComboItem = btn.Parent.Parent.Parent
        Dim itemSelecionado = ctlItemCombo.ComboItemSelecionado

        Dim comboItemAtual = _lancamentoComboOpcoes.FirstOrDefault(Function(l) l.Equals(_comboOpcaoSelecionada)).Itens.FirstOrDefault(Function(i) i.Id.Equals(itemSelecionado.Id))

        ' Highest Ordem among items with a quantity above 0, taken before the quantity copy below.
        Dim maiorOrdem = _lancamentoComboOpcoes.FirstOrDefault(Function(l) l.Equals(_comboOpcaoSelecionada)).Itens.OrderBy(Function(i) i.Ordem).LastOrDefault(Function(i) i.Quantidade > 0)

        If Not (IsNothing(comboItemAtual)) Then
            Dim itemAtualizar = _lancamentoComboOpcoes.FirstOrDefault(Function(l) l.Equals(_comboOpcaoSelecionada)).Itens.FirstOrDefault(Function(i) i.Id.Equals(itemSelecionado.Id))
            itemAtualizar.Quantidade = itemSelecionado.Quantidade
            If (itemSelecionado.Ordem = 0) And (itemAtualizar.Quantidade > 0) Then
                ' Chosen items with Ordem 1 and 2 make a newly chosen item 3, which puts it last
                ' in the summary list.
                itemAtualizar.Ordem = maiorOrdem.Ordem + 1
            End If
        End If

        OpcoesSelecionadas = _lancamentoComboOpcoes
        PopularListView()

    End Sub

    ''' <summary>
    ''' Sums the item quantities of the option held in the row's button Tag and stores the result,
    ''' so the count is current before that button is repainted.
    ''' </summary>
    Private Sub CalcularQuantidadeSelecionada(senderEvento As Object)
        Dim quantidadeSelecionada = 0
        If IsNothing(senderEvento) Then Exit Sub
        Dim parentParentParent = DirectCast(senderEvento, Control).Parent.Parent.Parent
        Dim ctlItemCombo As UC_BarTouchLancamentoComboItem = parentParentParent
        Dim comboTextoComDetalhes = ctlItemCombo.UC_BotaoTextoComDetalhesAtual.Tag
        For Each item In comboTextoComDetalhes.Itens
            quantidadeSelecionada += item.Quantidade
        Next
        comboTextoComDetalhes.QuantidadeSelecionada = quantidadeSelecionada
    End Sub
    ''' <summary>
    ''' Refreshes one option button's caption and fill; the border is left alone, so the indigo
    ''' current marker stays. For example, minimum 1 with 0 chosen stays orange.
    ''' </summary>
    Private Sub AtualizarControleOpcoesCombo(opcaoSelecionadaAtual As LancamentoComboOpcaoViewModel, ucBotaoTextoComDetalhes As UC_BotaoTextoComDetalhes)
        ucBotaoTextoComDetalhes.SetDetalhe(GetTextoDetalhe(opcaoSelecionadaAtual))
        ucBotaoTextoComDetalhes.SetCorDeFundo(Color.Orange)
        If opcaoSelecionadaAtual.QuantidadeSelecionada >= opcaoSelecionadaAtual.QuantidadeMinimaItens Then
            ucBotaoTextoComDetalhes.SetCorDeFundo(SystemColors.ControlDark)
        End If
        If opcaoSelecionadaAtual.QuantidadeMinimaItens = 0 Then
            ucBotaoTextoComDetalhes.SetCorDeFundo(SystemColors.ControlDark)
        End If
    End Sub
    ''' <summary>
    ''' Finds the item row three parents above the clicked button and refreshes the option button
    ''' that row was built for.
    ''' </summary>
    Private Sub AtualizarControleOpcoesCombo(senderEvento As Object)

        If IsNothing(senderEvento) Then Exit Sub

        Dim parentParentParent = DirectCast(senderEvento, Control).Parent.Parent.Parent
        Dim ctlItemCombo As UC_BarTouchLancamentoComboItem = parentParentParent
        Dim opcaoSelecionadaAtual = ctlItemCombo.UC_BotaoTextoComDetalhesAtual.Tag
        Dim ucBotaoTextoComDetalhes = ctlItemCombo.UC_BotaoTextoComDetalhesAtual
        AtualizarControleOpcoesCombo(DirectCast(opcaoSelecionadaAtual, LancamentoComboOpcaoViewModel), ucBotaoTextoComDetalhes)
    End Sub

    ''' <summary>
    ''' Shows Continue, then hides it if the current step's list is missing or any option with a
    ''' minimum above 0 is short, e.g. minimum 2 with 1 chosen. The options step sums item
    ''' quantities directly, while the add-ons step uses the stored QuantidadeSelecionada. A null
    ''' sender skips everything.
    ''' </summary>
    Private Sub AtualizarControlesFormPrincipal(senderEvento As Object)

        If Not (IsNothing(senderEvento)) Then


            ' GetMainForm returns a Form, which is converted implicitly to the combo form type.
            Dim formPrincipal As frmBarTouchLancamentoCombo = GetMainForm(Me)
            formPrincipal.btnContinuar.Visible = True

            Dim combo As LancamentoComboViewModel = formPrincipal.ComboSelecionado

            Select Case formPrincipal.PassoSelecionado
                Case Enums.TipoPassoAPasso.OpcoesCombos
                    If IsNothing(combo.Opcoes) Then
                        formPrincipal.btnContinuar.Visible = False
                    Else
                        Dim quantidadeSelecionada As Integer
                        For Each opcao In combo.Opcoes

                            quantidadeSelecionada = opcao.Itens.Sum(Function(i) i.Quantidade)

                            If (quantidadeSelecionada < opcao.QuantidadeMinimaItens) And (opcao.QuantidadeMinimaItens > 0) Then
                                formPrincipal.btnContinuar.Visible = False
                            End If
                        Next
                    End If
                Case Enums.TipoPassoAPasso.Adicionais
                    If IsNothing(combo.Adicionais) Then
                        formPrincipal.btnContinuar.Visible = False
                    Else
                        For Each opcao In combo.Adicionais
                            If (opcao.QuantidadeSelecionada < opcao.QuantidadeMinimaItens) And (opcao.QuantidadeMinimaItens > 0) Then
                                formPrincipal.btnContinuar.Visible = False
                            End If
                        Next
                    End If
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Walks up the Parent chain recursively and returns the first Form, or Nothing when the top is
    ''' reached without one.
    ''' </summary>
    Private Function GetMainForm(control As Control) As Form

        ' Verifique se o controle fornecido tem um formulário pai
        If control.Parent Is Nothing Then
            Return Nothing
        End If

        ' Verifique se o controle pai é um formulário
        If TypeOf control.Parent Is Form Then
            Return DirectCast(control.Parent, Form)
        End If

        ' Caso contrário, continue subindo na hierarquia
        Return GetMainForm(control.Parent)
    End Function

    ''' <summary>
    ''' Pushes this control's list into the parent form's ComboSelecionado, as Opcoes or Adicionais
    ''' by mode, then rebuilds the summary from both lists of that combo, so it also shows what the
    ''' other step chose. Without a parent form it returns early and leaves the list and total
    ''' unchanged.
    ''' </summary>
    Private Sub PopularListView()
        Dim formPrincipal = ParentForm
        If (IsNothing(formPrincipal)) Then Exit Sub

        If _isAdicionais = False Then
            DirectCast(formPrincipal, frmBarTouchLancamentoCombo).ComboSelecionado.Opcoes = _lancamentoComboOpcoes
        Else
            DirectCast(formPrincipal, frmBarTouchLancamentoCombo).ComboSelecionado.Adicionais = _lancamentoComboOpcoes
        End If

        Dim combo As LancamentoComboViewModel = DirectCast(formPrincipal, frmBarTouchLancamentoCombo).ComboSelecionado

        lvwSelecionados.Clear()

        '//////////OPCOES DO COMBO (TAMHANHO, SABORES, etc...)
        If Not (IsNothing(combo.Opcoes)) Then

            ' Only options with at least one chosen item get a header; their items follow in
            ' Ordem, the order in which they were picked.
            Dim opcoes = combo.Opcoes.Where(Function(op) Not (IsNothing(op.Itens.FirstOrDefault(Function(i) i.Quantidade > 0))))
            If Not (IsNothing(opcoes)) Then

                For Each opcao In opcoes
                    Dim ctl As ListView = lvwSelecionados
                    Dim ctlItem As ListViewItem
                    ctlItem =
                    ctl.Items.Add(New ListViewItem({$"{opcao.Descricao}......................................."}))
                    ctlItem.Font = _fonteTituloSelecionado

                    Dim ctlSubItem As ListViewItem

                    For Each item In opcao.Itens.Where(Function(i) i.Quantidade > 0).OrderBy(Function(i) i.Ordem)
                        Dim descricao = $"{item.Descricao}"
                        ' Quantity 2 shows "Queijo 2x"; quantity 1 shows the name alone.
                        If (item.Quantidade > 1) Then descricao = $"{item.Descricao} {item.Quantidade}x"

                        ctlSubItem = ctl.Items.Add(New ListViewItem({descricao}))
                        ctlSubItem.Font = _fonteItemSelecionado


                    Next
                Next


            End If

        End If

        '//////////COMPLEMENTOS DO COMBO (TAMHANHO, SABORES, etc...)
        If Not (IsNothing(combo.Adicionais)) Then

            Dim opcoes = combo.Adicionais.Where(Function(op) Not (IsNothing(op.Itens.FirstOrDefault(Function(i) i.Quantidade > 0))))
            If Not (IsNothing(opcoes)) Then

                For Each opcao In opcoes
                    Dim ctl As ListView = lvwSelecionados
                    Dim ctlItem As ListViewItem
                    ctlItem =
                    ctl.Items.Add(New ListViewItem({$"{opcao.Descricao}......................................."}))
                    ctlItem.Font = _fonteTituloSelecionado

                    Dim ctlSubItem As ListViewItem

                    For Each item In opcao.Itens.Where(Function(i) i.Quantidade > 0).OrderBy(Function(i) i.Ordem)
                        ' Add-ons get one row per unit, so quantity 3 gives three rows.
                        For i = 1 To item.Quantidade

                            Dim preco = $"  +R${item.Preco.ToString("N2")}"
                            Dim descricao = $"{item.Descricao}"
                            ' Names are cut or padded to 15 characters so prices line up in the
                            ' fixed-width font, e.g. "Bacon" plus 10 spaces, then "  +R$" and the
                            ' price with two decimals.
                            If (descricao.Length > 15) Then descricao = descricao.Substring(0, 15)
                            Dim spaceSize = (New String(" ", (9 - If(preco.Length > 9, 0, preco.Length))))
                            spaceSize = (New String(" ", (15 - descricao.Length)))

                            ctlSubItem = ctl.Items.Add(New ListViewItem($"{descricao}{spaceSize}{preco}"))
                            ctlSubItem.Font = _fonteItemSelecionado
                        Next

                    Next
                Next


            End If

        End If

        ' Total is recomputed on every summary rebuild and shown with two decimals.
        _precoFinal = GetPrecoFinal()
        lblTotalSelecionadoValor.Text = _precoFinal.ToString("N2")

    End Sub

    ''' <summary>
    ''' Adds the combo's PrecoInicial, each option's price and the add-on prices, and returns 0
    ''' without a parent form. Ordinary options and add-ons cost price times quantity; pizza options
    ''' follow RestauranteTipoCalculo.
    ''' </summary>
    Private Function GetPrecoFinal() As Double

        Dim formPrincipal = ParentForm
        If (IsNothing(formPrincipal)) Then Return 0

        Dim combo As New LancamentoComboViewModel
        combo = DirectCast(formPrincipal, frmBarTouchLancamentoCombo).ComboSelecionado
        Dim precoAdicional As Double
        Dim precoComboFormatado As Double


        If Not (IsNothing(combo.Opcoes)) Then

            Dim opcoes = combo.Opcoes.Where(Function(op) Not (IsNothing(op.Itens.FirstOrDefault(Function(i) i.Quantidade > 0))))
            If Not (IsNothing(opcoes)) Then



                For Each opcao In opcoes

                    Dim provisorio As Double = 0
                    Dim quantidade As Integer = 0
                    For Each item In opcao.Itens.Where(Function(i) i.Quantidade > 0)
                        ' Reset for each item, so with MaiorPreco the check below keeps the
                        ' highest price across items, e.g. halves at 40 and 50 cost 50 whatever
                        ' their quantities.
                        Dim precoDoItemMaisCaro As Double = 0
                        For j = 1 To item.Quantidade
                            If Not opcao.RestaurantePizza Then
                                provisorio += item.Preco
                            End If

                            If opcao.RestaurantePizza Then
                                If opcao.RestauranteTipoCalculo = Enums.TipoCalculoPizza.MaiorPreco Then
                                    If item.Preco > precoDoItemMaisCaro Then precoDoItemMaisCaro = item.Preco
                                Else
                                    provisorio += item.Preco
                                End If
                            End If
                        Next
                        quantidade += item.Quantidade

                        If opcao.RestauranteTipoCalculo = Enums.TipoCalculoPizza.MaiorPreco Then
                            If (precoDoItemMaisCaro > provisorio) Then provisorio = precoDoItemMaisCaro
                        End If


                    Next

                    If opcao.RestaurantePizza Then
                        If opcao.RestauranteTipoCalculo = Enums.TipoCalculoPizza.MediaDePreco Then
                            ' Average per unit: 40 x1 and 50 x1 sum to 90, and 90 over quantity 2
                            ' gives 45. The options filter ensures the quantity here is above 0.
                            provisorio = provisorio / quantidade
                        End If
                    End If

                    ' Each option total is rounded to two decimals by formatting with N2 and
                    ' parsing back under the current culture; add-ons are summed without rounding.
                    precoComboFormatado += CDbl(provisorio.ToString("N2"))
                Next


            End If
        End If

        If Not (IsNothing(combo.Adicionais)) Then

            Dim opcoes = combo.Adicionais.Where(Function(op) Not (IsNothing(op.Itens.FirstOrDefault(Function(i) i.Quantidade > 0))))
            If Not (IsNothing(opcoes)) Then
                For Each opcao In opcoes
                    For Each item In opcao.Itens.Where(Function(i) i.Quantidade > 0)
                        For j = 1 To item.Quantidade
                            precoAdicional += item.Preco
                        Next
                    Next

                Next
            End If
        End If


        ' Assigning to the function name sets the return value.
        GetPrecoFinal = precoComboFormatado + precoAdicional + combo.PrecoInicial
    End Function

    Private Sub btnOpcoesParaDireita_Click(sender As Object, e As EventArgs) Handles btnOpcoesParaDireita.Click
        ' Next option page; PopulateOpcoesInicializar ignores it past the last page.
        PopulateOpcoesInicializar(1)
    End Sub

    Private Sub btnOpcoesParaEsquerda_Click(sender As Object, e As EventArgs) Handles btnOpcoesParaEsquerda.Click
        ' Previous option page; ignored on page 1.
        PopulateOpcoesInicializar(-1)
    End Sub

    Private Sub btnItensParaCima_Click(sender As Object, e As EventArgs) Handles btnItensParaCima.Click
        ' Previous item page; ignored on page 1.
        PaginarItens(-1)
    End Sub

    Private Sub btnItensParaBaixo_Click(sender As Object, e As EventArgs) Handles btnItensParaBaixo.Click

        ' Next item page; ignored past the last page for the current filter.
        PaginarItens(1)
    End Sub

End Class
End Namespace

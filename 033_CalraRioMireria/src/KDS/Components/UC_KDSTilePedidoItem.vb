' Shows one kitchen order item as a WinForms tile: quantity and description, attendant,
' preparation time, note, and the combo and additional sub-items, with buttons that move the item
' between statuses. On Load it records the panel's default background, paints the controls from
' the item's status, wires clicks to select the item, and builds a text list of combo and
' additional lines that it appends as extra table rows while growing the control's height. Buttons
' and function keys hand each status change to the parent panel form, which returns an updated
' item or Nothing; only a non-Nothing result replaces the item and repaints the tile. Option
' Compare Text makes string comparisons written with =, such as the Tag checks, case-insensitive.
Option Compare Text

Imports CalraRio.Mireria.KDS.Utils
Imports CalraRio.Mireria.KDS.Utils.Enums
Imports CalraRio.Mireria.KDS.ViewModels

Namespace KDS.Components
Public Class UC_KDSTilePedidoItem

#Region "Variaveis"

    ''' <summary>
    ''' Item being displayed; replaced by the object the parent returns after each successful status
    ''' action.
    ''' </summary>
    Private _item As KDSPedidoItemViewModel
    Private _selecionado As Boolean
    ''' <summary>
    ''' Parent panel that performs every status change and receives every selection click.
    ''' </summary>
    Private _frmParent As frmKDSPainel
    ''' <summary>
    ''' Background colour read at Load, before any status painting, so the Pronto branch can restore
    ''' it after a blue or red state.
    ''' </summary>
    Private _corFundoPadrao As Color
    ''' <summary>
    ''' Last table row used by the row-building code; written by PopularItensAcompanhamento and
    ''' PopularItensAdicionaisAcomnpanhamentos, read by PopularItensAdicionais.
    ''' </summary>
    Private _indexLastRow As Integer
    ''' <summary>
    ''' Lines to append under the item; stays Nothing when the item has no combo and no additional
    ''' items, and then no extra rows are added.
    ''' </summary>
    Private _listaDeAdicionaisAcompanhamentos As List(Of String)
    ''' <summary>
    ''' Created on first use, only when the attendant text has to be shortened.
    ''' </summary>
    Private _toolTipAtendente As ToolTip

#End Region

#Region "Propriedades"

    Public ReadOnly Property Item As KDSPedidoItemViewModel
        Get
            Return _item
        End Get
    End Property

    Public Property Selecionado As Boolean
        Get
            Return _selecionado
        End Get
        Set(value As Boolean)
            ' Returning early keeps BackColor and Padding untouched when the value does not
            ' change.
            If _selecionado = value Then Return
            _selecionado = value
            ' A selected tile gets the highlight colour and a 4-pixel left padding; an unselected
            ' one is transparent with only the right padding.
            Me.BackColor = IIf(value, Constants.COR_SELECIONADO, Color.Transparent)
            Me.Padding = IIf(value, New Padding(4, 0, 4, 0), New Padding(0, 0, 4, 0))
        End Set
    End Property

#End Region

#Region "Construtor"

    Public Sub New(item As KDSPedidoItemViewModel, frmParent As frmKDSPainel)

        ' Essa chamada é necessária para o designer.
        InitializeComponent()

        ' The designer controls exist even when item is Nothing, but _item and _frmParent are then
        ' left unset.
        If IsNothing(item) Then Return

        _item = item
        _frmParent = frmParent

    End Sub

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Repaints the tile from _item; runs at Load and again after each successful action, so it
    ''' resets row layout, button colours and visibility before the status branch applies its own
    ''' settings.
    ''' </summary>
    Private Sub SetPropriedadeDosControles()

        lblNome.Text = String.Format("{0}x {1}", _item.Quantidade, _item.Descricao)

        ' The note row is removed and the name spans both rows by default, so a repaint never
        ' leaves a stale note; it is added back below only when there is a note.
        tblPanelMain.Controls.Remove(lblObsItem)
        tblPanelMain.SetRowSpan(lblNome, 2)

        lblAtendente.Text = String.Format("Atendente: {0}", _item.Atendente)

        ' String.Equals here is ordinal and is not affected by Option Compare Text, so only this
        ' exact origin text shows self-service instead of the attendant.
        If _item.Pedido.Origem.Equals("Tá no menu") Then
            lblAtendente.Text = "Atendente: Autoatendimento"
        End If

        ' Cleared first so a preparation time of zero or less shows nothing.
        lblTempoProducao.Text = ""

        If _item.TempoParaPreparo > 0 Then
            lblTempoProducao.Text = String.Format("Preparo: {0}min", _item.TempoParaPreparo)
        End If

        If Not IsNothing(_item.ObsItem) Then
            ' The outer Nothing check guards this line, since And evaluates both sides; a note
            ' that is only a CRLF is treated as empty.
            If Not String.IsNullOrEmpty(_item.ObsItem) And Not _item.ObsItem.Equals(vbCrLf) Then
                tblPanelMain.SetRowSpan(lblNome, 1)
                tblPanelMain.Controls.Add(lblObsItem, 0, 1)
                lblObsItem.Text = String.Format("Obs: {0}", _item.ObsItem)
            End If
        End If

        ' Larger fonts are used only at 6 tiles per page; at 10 per page
        ' OrganizarControleAtendente sets a smaller attendant font afterwards.
        If Global.Mireria.Configuracao.MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 6 Then
            lblNome.Font = New Font("Tahoma", 10)
            lblAtendente.Font = New Font("Tahoma", 9)
        End If

        ' Must run after the attendant text and fonts are final, because it may shorten that text.
        OrganizarControleAtendente()

        ' All three buttons start with the waiting colour; the status branch then highlights at
        ' most one of them.
        Dim corPadraoDosBotoes = Utils.Util.GetStatusColor(Status.EmEspera)

        btnEmPreparo.BackColor = corPadraoDosBotoes
        btnPronto.BackColor = corPadraoDosBotoes
        btnEntregue.BackColor = corPadraoDosBotoes

        btnEmPreparo.Visible = True
        btnPronto.Visible = True
        btnEntregue.Visible = True

        ' Cancelled items hide the Pronto button unless a branch below shows it again as a confirm
        ' button.
        btnPronto.Visible = Not _item.Cancelado

        Select Case _item.Status
            Case Status.EmPreparo
                btnEmPreparo.BackColor = Utils.Util.GetStatusColor(_item.Status)
                imgEmPreparo.Visible = True
            ' Undoes what the delivered and cancelled branches set: default text, empty Tag (which
            ' routes btnPronto_Click to the ready action) and the saved background; e.g. after an
            ' F4 undo returns a ready item, the blue tile goes back to its original colour.
            Case Status.Pronto
                btnPronto.BackColor = Utils.Util.GetStatusColor(_item.Status)
                imgPronto.Visible = True
                btnPronto.Text = "F6 Pronto"
                btnPronto.ForeColor = Color.White
                btnPronto.Tag = ""
                pnlBackGround.BackColor = _corFundoPadrao
                btnEntregue.Visible = True
            Case Status.Entregue
                ' A delivered item flagged as cancelled is painted exactly like the Cancelado
                ' status: red, with the button turned into an F8 confirm that is hidden once the
                ' kitchen has already confirmed.
                If _item.Cancelado Then
                    lblNome.Text = String.Format("**Cancelado** {0}x {1}", _item.Quantidade, _item.Descricao)
                    pnlBackGround.BackColor = Constants.COR_VERMELHA
                    btnPronto.Text = "F8 Confirmar"
                    btnPronto.Tag = Constants.ACAO_CONFIRMAR
                    btnPronto.Visible = Not _item.CanceladoCozinha
                    btnPronto.BackColor = Color.White
                    btnPronto.ForeColor = Color.Black
                    lblNome.ForeColor = Color.White
                    lblObsItem.ForeColor = Color.White
                    lblAtendente.ForeColor = Color.White
                    lblTempoProducao.Visible = False
                    btnEmPreparo.Visible = False
                    btnEntregue.Visible = False
                    imgEntregue.Visible = False
                    imgPronto.Visible = False
                    imgEmPreparo.Visible = False
                Else
                    ' A normal delivered item turns blue and the button becomes an F4 undo of the
                    ' delivery.
                    pnlBackGround.BackColor = Constants.COR_AZUL
                    btnPronto.Text = "F4 Desfazer"
                    btnPronto.Tag = Constants.ACAO_DESFAZER
                    btnPronto.BackColor = Color.White
                    btnPronto.ForeColor = Color.Black
                    lblNome.ForeColor = Color.White
                    lblObsItem.ForeColor = Color.White
                    lblAtendente.ForeColor = Color.White
                    lblTempoProducao.Visible = False
                    btnEmPreparo.Visible = False
                    btnEntregue.Visible = False
                    imgEntregue.Visible = False
                    imgPronto.Visible = False
                    imgEmPreparo.Visible = False
                End If
            Case Status.EmEspera
                btnEmPreparo.BackColor = corPadraoDosBotoes
                btnPronto.BackColor = corPadraoDosBotoes
                btnEntregue.BackColor = corPadraoDosBotoes
                imgEntregue.Visible = False
                imgPronto.Visible = False
                imgEmPreparo.Visible = False
            Case Status.Cancelado
                lblNome.Text = String.Format("**Cancelado** {0}x {1}", _item.Quantidade, _item.Descricao)
                pnlBackGround.BackColor = Constants.COR_VERMELHA
                btnPronto.Text = "F8 Confirmar"
                btnPronto.Tag = Constants.ACAO_CONFIRMAR
                btnPronto.Visible = Not _item.CanceladoCozinha
                btnPronto.BackColor = Color.White
                btnPronto.ForeColor = Color.Black
                lblNome.ForeColor = Color.White
                lblObsItem.ForeColor = Color.White
                lblAtendente.ForeColor = Color.White
                lblTempoProducao.Visible = False
                btnEmPreparo.Visible = False
                btnEntregue.Visible = False
                imgEntregue.Visible = False
                imgPronto.Visible = False
                imgEmPreparo.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Shortens the attendant text to a limit set by tiles per page: 40 characters, 28 for 8 per
    ''' page, 19 for 10 per page (with a 7pt font). Example: at 10 per page a 25-character text
    ''' keeps its first 16 characters plus "...", giving 19; a text of exactly 19 is also cut to 16
    ''' plus "...".
    ''' </summary>
    Private Sub OrganizarControleAtendente()

        Dim tamanhoNomeAtendente = 40

        If Global.Mireria.Configuracao.MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 8 Then
            tamanhoNomeAtendente = 28
        End If

        If Global.Mireria.Configuracao.MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 10 Then
            lblAtendente.Font = New Font("Tahoma", 7)
            tamanhoNomeAtendente = 19
        End If

        If lblAtendente.Text.Length < tamanhoNomeAtendente Then Return

        If IsNothing(_toolTipAtendente) Then
            ' The tooltip is registered with the components container so it is disposed with the
            ' control; components can be Nothing when the designer added no components.
            If IsNothing(components) Then components = New System.ComponentModel.Container()
            _toolTipAtendente = New ToolTip(components)
            _toolTipAtendente.IsBalloon = True
            _toolTipAtendente.InitialDelay = 500
            _toolTipAtendente.ReshowDelay = 100
            _toolTipAtendente.AutoPopDelay = 5000
        End If

        ' The tooltip gets the full text before the label is shortened.
        _toolTipAtendente.SetToolTip(lblAtendente, lblAtendente.Text)
        lblAtendente.Text = String.Format("{0}...", lblAtendente.Text.Substring(0, tamanhoNomeAtendente - 3))

    End Sub

    ''' <summary>
    ''' One handler serves three actions chosen by the button's Tag: empty marks ready,
    ''' ACAO_CONFIRMAR confirms a cancellation, ACAO_DESFAZER undoes a delivery. KeyUp also calls it
    ''' with KeyEventArgs, and each branch then exits unless the key matches (F6, F8, F4); a mouse
    ''' click passes plain EventArgs and skips those key filters.
    ''' </summary>
    Private Sub btnPronto_Click(sender As Object, e As EventArgs) Handles btnPronto.Click

        If _item.Status = Status.Cancelado Then

            ' For a Cancelado status only F8 gets past this point from the keyboard, whatever the
            ' Tag holds.
            If TypeOf e Is KeyEventArgs Then
                Select Case CType(e, KeyEventArgs).KeyValue
                    Case Keys.F8
                    Case Else
                        Exit Sub
                End Select
            End If

        End If

        If btnPronto.Tag = "" Then

            If TypeOf e Is KeyEventArgs Then
                Select Case CType(e, KeyEventArgs).KeyValue
                    Case Keys.F6
                    Case Else
                        Exit Sub
                End Select
            End If

            ' The parent performs the change and returns the updated item or Nothing; on Nothing
            ' the old item and look stay, but the item is still selected below.
            Dim itemAtualizado = _frmParent.UcPedidoItem_Pronto(_item)
            If Not IsNothing(itemAtualizado) Then
                _item = itemAtualizado
                SetPropriedadeDosControles()
            End If

            SelecionarPedidoItemAtual(sender, e)
        Else
            ' Requires the cancel Tag and a cancelled state (status or flag), so the confirm
            ' action needs both conditions, not just the Tag.
            If btnPronto.Tag = Constants.ACAO_CONFIRMAR And (_item.Status = Status.Cancelado Or _item.Cancelado) Then

                If TypeOf e Is KeyEventArgs Then
                    Select Case CType(e, KeyEventArgs).KeyValue
                        Case Keys.F8
                        Case Else
                            Exit Sub
                    End Select
                End If

                Dim itemAtualizado = _frmParent.UcPedidoItem_Cancelar(_item)
                If Not IsNothing(itemAtualizado) Then
                    _item = itemAtualizado
                    SetPropriedadeDosControles()
                End If
                SelecionarPedidoItemAtual(sender, e)
            Else
                ' A Tag matching none of the three values makes the click do nothing.
                If btnPronto.Tag = Constants.ACAO_DESFAZER Then

                    If TypeOf e Is KeyEventArgs Then
                        Select Case CType(e, KeyEventArgs).KeyValue
                            Case Keys.F4
                            Case Else
                                Exit Sub
                        End Select
                    End If

                    Dim itemAtualizado = _frmParent.UcPedidoItem_DesfazerEntrega(_item)
                    If Not IsNothing(itemAtualizado) Then
                        _item = itemAtualizado
                        SetPropriedadeDosControles()
                    End If
                    SelecionarPedidoItemAtual(sender, e)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps function keys to the button handlers, passing the KeyEventArgs through so
    ''' btnPronto_Click can filter by key; F5 starts preparation, F6/F4/F8 go to the Pronto button,
    ''' F7 marks delivered.
    ''' </summary>
    Private Sub UC_KDSTilePedidoItem_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        If e.KeyValue = Keys.Left Or e.KeyValue = Keys.Right Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
            e.SuppressKeyPress = True
        End If

        If e.KeyValue = Keys.F5 Then
            ' btnEmPreparo_Click checks no status itself, so this is the only guard keeping F5
            ' from acting on cancelled or delivered items.
            If _item.Status = Status.Cancelado Or _item.Status = Status.Entregue Then
                Exit Sub
            End If

            btnEmPreparo_Click(sender, e)
        End If

        If e.KeyValue = Keys.F6 Or e.KeyValue = Keys.F4 Or e.KeyValue = Keys.F8 Then
            btnPronto_Click(sender, e)
        End If

        If e.KeyValue = Keys.F7 Then
            btnEntregue_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' The order matters: the default background is read before painting can recolour it, and the
    ''' combo list is built before the additional list so the combo block comes first and the blank
    ''' separator is inserted only between the two blocks.
    ''' </summary>
    Private Sub UC_KDSTilePedidoItem_Load(sender As Object, e As EventArgs) Handles Me.Load
        _corFundoPadrao = pnlBackGround.BackColor
        SetPropriedadeDosControles()
        SetEventoDeCliqueNosControlesPrincipais()
        PopularItensAcomnpanhamentoNaLista()
        PopularItensAdicionaisNaLista()
        PopularItensAdicionaisAcomnpanhamentos()
    End Sub

    Delegate Sub AtualizarParent(pedidoAtualizado As KDSPedidoViewModel)

    ''' <summary>
    ''' Adds combo rows straight into the table, grouping by description and quantity and summing:
    ''' two "1x" entries of the same description become one " 2x" line, while a "1x" and a "2x" of
    ''' the same description stay separate lines.
    ''' </summary>
    Private Sub PopularItensAcompanhamento()

        If IsNothing(_item.ItemAcompanhamentos) Then
            Return
        End If

        If _item.ItemAcompanhamentos.Count = 0 Then
            Return
        End If

        Dim index = 0
        ' Removes the bottom line panel and the row style at index RowCount so the new rows go
        ' where the bottom line was.
        Dim indexRow As Integer = Me.tblPanelMain.RowCount + 1

        tblPanelMain.Controls.Remove(pnlLinhaInferior)
        tblPanelMain.RowStyles.RemoveAt(indexRow - 1)

        Dim title = New Label With {
            .Text = "-- Itens do Combo --",
            .Font = New Font("Tahoma", 8.25, FontStyle.Bold),
            .AutoSize = True,
            .TextAlign = ContentAlignment.BottomLeft,
            .ForeColor = GetColorTextItens(_item.Status)
        }

        AddHandler title.Click, Sub(sender, e) _frmParent.UcPedidoItem_Click(_item)

        tblPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 12))
        tblPanelMain.Controls.Add(title, index, indexRow)
        tblPanelMain.SetColumnSpan(title, 3)
        ' The control grows by each label's height so the tile fits the added rows.
        Me.Size = New Size(Me.Size.Width, Me.Size.Height + title.Size.Height)

        For Each itemComboGroupped In From itemCombo In _item.ItemAcompanhamentos
                                      Group By itemCombo.Descricao, itemCombo.Quantidade Into Group
                                      Select Descricao, QuantidadeSomada = Group.Sum(Function(i) i.Quantidade)

            indexRow += 1

            Dim lblItemCombo As New Label With {
                                    .Text = String.Format(" {0}x {1}",
                                                          itemComboGroupped.QuantidadeSomada, itemComboGroupped.Descricao),
                                    .Font = New Font("Tahoma", 8.25),
                                    .AutoSize = True,
                                    .ForeColor = GetColorTextItens(_item.Status)
                                }

            title = lblItemCombo
            AddHandler title.Click, Sub(sender, e) _frmParent.UcPedidoItem_Click(_item)

            tblPanelMain.SetColumnSpan(title, 3)
            tblPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 12))
            Me.tblPanelMain.Controls.Add(title, index, indexRow)
            Me.Size = New Size(Me.Size.Width, Me.Size.Height + title.Size.Height)
        Next

        Me.Size = New Size(Me.Size.Width, Me.Size.Height + pnlLinhaInferior.Size.Height)
        ' Adds one pixel per row beyond two: with RowCount 3 and three groups, indexRow ends at 7
        ' and 5 pixels are added.
        Me.Size = New Size(Me.Size.Width, Me.Size.Height + ((1) * (indexRow - 2)))
        ' Saved so PopularItensAdicionais can continue below these rows.
        _indexLastRow = indexRow
    End Sub

    ''' <summary>
    ''' Adds the additional-item rows after _indexLastRow, without grouping, then puts the bottom
    ''' line panel back after the last row.
    ''' </summary>
    Private Sub PopularItensAdicionais()
        If IsNothing(_item.ItemAdicionais) Then
            Return
        End If

        If _item.ItemAdicionais.Count = 0 Then
            Return
        End If

        Dim index = 0
        Dim indexRow As Integer = _indexLastRow + 2

        ' With no combo list the start row moves to _indexLastRow + 5 and the row style at the
        ' earlier index + 3 is removed.
        If IsNothing(_item.ItemAcompanhamentos) Then
            tblPanelMain.RowStyles.RemoveAt(indexRow + 3)
            indexRow = _indexLastRow + 5
        End If

        If indexRow = 1 Then
            indexRow = Me.tblPanelMain.RowCount
        End If

        tblPanelMain.Controls.Remove(pnlLinhaInferior)

        Dim title = New Label With {
            .Text = "-- Itens Adicionais --",
            .Font = New Font("Tahoma", 8.25, FontStyle.Bold),
            .AutoSize = True,
            .TextAlign = ContentAlignment.BottomLeft,
            .ForeColor = GetColorTextItens(_item.Status)
        }

        AddHandler title.Click, Sub(sender, e) _frmParent.UcPedidoItem_Click(_item)

        tblPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 12))
        tblPanelMain.Controls.Add(title, index, indexRow)
        tblPanelMain.SetColumnSpan(title, 3)
        Me.Size = New Size(Me.Size.Width, Me.Size.Height + title.Size.Height)

        For Each itemCombo In _item.ItemAdicionais
            indexRow += 1

            Dim lblItemCombo As New Label With {
                                    .Text = String.Format(" {0}x {1}",
                                                          itemCombo.Quantidade, itemCombo.Descricao),
                                    .Font = New Font("Tahoma", 8.25),
                                    .AutoSize = True,
                                    .ForeColor = GetColorTextItens(_item.Status)
                                }

            title = lblItemCombo
            AddHandler title.Click, Sub(sender, e) _frmParent.UcPedidoItem_Click(_item)
            tblPanelMain.SetColumnSpan(title, 3)
            tblPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 12))
            Me.tblPanelMain.Controls.Add(title, index, indexRow)
            ' Each additional row adds its label height minus 10 pixels, a tighter step than the
            ' combo rows.
            Me.Size = New Size(Me.Size.Width, Me.Size.Height + title.Size.Height - 10)
        Next

        indexRow = indexRow + 1

        tblPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 1))
        tblPanelMain.Controls.Add(pnlLinhaInferior, index, indexRow)

        Me.Size = New Size(Me.Size.Width, Me.Size.Height + pnlLinhaInferior.Size.Height)
        ' Extra padding of indexRow + 15 pixels; with no combo list a further indexRow + 10 is
        ' added below.
        Me.Size = New Size(Me.Size.Width, Me.Size.Height + ((1) * (indexRow + 15)))

        If IsNothing(_item.ItemAcompanhamentos) Then
            tblPanelMain.RowStyles.RemoveAt(indexRow)
            Me.Size = New Size(Me.Size.Width, Me.Size.Height + ((1) * (indexRow + 10)))
        End If


    End Sub

    ''' <summary>
    ''' Renders the list built by the two list builders: one label per line, header lines in bold,
    ''' then the bottom line panel docked at the top of the row after the last line, with the
    ''' control height grown to fit.
    ''' </summary>
    Private Sub PopularItensAdicionaisAcomnpanhamentos()

        Dim index = 0
        ' Computed before the Nothing check; when the list is Nothing the layout is left
        ' unchanged.
        Dim indexRow As Integer = Me.tblPanelMain.RowCount + 1

        If IsNothing(_listaDeAdicionaisAcompanhamentos) Then
            Return
        End If

        tblPanelMain.Controls.Remove(pnlLinhaInferior)
        tblPanelMain.RowStyles.RemoveAt(indexRow - 1)

        For Each i In _listaDeAdicionaisAcompanhamentos
            Dim title = New Label With {
                .Text = i,
                .Font = New Font("Tahoma", 8.25),
                .AutoSize = True,
                .ForeColor = GetColorTextItens(_item.Status)
            }

            ' Matches the exact header texts the list builders insert; the blank separator line
            ' also becomes a row with an empty label.
            If i.Equals("-- Itens Adicionais --", StringComparison.CurrentCulture) Or
                i.Equals("-- Itens do Combo --", StringComparison.CurrentCulture) Then
                title.Font = New Font("Tahoma", 8.25, FontStyle.Bold)
            End If

            AddHandler title.Click, Sub(sender, e) _frmParent.UcPedidoItem_Click(_item)
            tblPanelMain.SetColumnSpan(title, 3)

            tblPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 12))
            Me.tblPanelMain.Controls.Add(title, index, indexRow)
            Me.Size = New Size(Me.Size.Width, Me.Size.Height + title.Size.Height)

            indexRow += 1

        Next

        ' Records the row after the last list line, where the bottom line panel is placed.
        _indexLastRow = indexRow

        pnlLinhaInferior.Dock = DockStyle.Top
        Me.tblPanelMain.Controls.Add(pnlLinhaInferior, index, indexRow)

        Me.Size = New Size(Me.Size.Width, Me.Size.Height + pnlLinhaInferior.Size.Height)

        'LinesCount


        Me.Size = New Size(Me.Size.Width, Me.Size.Height + ((1) * (_listaDeAdicionaisAcompanhamentos.Count)))

        'LineBottom
        Dim height As Integer = 11
        If Not IsNothing(_item.ItemAdicionais) Then
            ' Height tuning with height 11: one bottom-line height minus 11 when ItemAdicionais is
            ' set, and one plus 11 when ItemAcompanhamentos is Nothing.
            Me.Size = New Size(Me.Size.Width, Me.Size.Height + ((pnlLinhaInferior.Size.Height) - (height)))
        End If

        If IsNothing(_item.ItemAcompanhamentos) Then
            Me.Size = New Size(Me.Size.Width, Me.Size.Height + ((pnlLinhaInferior.Size.Height) + (height)))
        End If
        ' CInt rounds halves to even: with 5 lines and a height of 300 the sum 302.5 becomes 302.
        Me.Size = New Size(Me.Size.Width, CInt(Me.Size.Height + _listaDeAdicionaisAcompanhamentos.Count * 0.5))

        Me.Size = New Size(Me.Size.Width, Me.Size.Height + pnlLinhaInferior.Size.Height)

    End Sub

    ''' <summary>
    ''' Appends the additional block to the shared list, adding a "" separator only when the combo
    ''' builder already created the list. Example: one combo and one additional give "-- Itens do
    ''' Combo --", " 1x A", "", "-- Itens Adicionais --", " 2x B".
    ''' </summary>
    Private Sub PopularItensAdicionaisNaLista()
        If IsNothing(_item.ItemAdicionais) Then
            Return
        End If

        If _item.ItemAdicionais.Count = 0 Then
            Return
        End If

        If Not IsNothing(_listaDeAdicionaisAcompanhamentos) Then
            _listaDeAdicionaisAcompanhamentos.Add("")
        End If

        If IsNothing(_listaDeAdicionaisAcompanhamentos) Then
            _listaDeAdicionaisAcompanhamentos = New List(Of String)
        End If
        _listaDeAdicionaisAcompanhamentos.Add("-- Itens Adicionais --")

        For Each i In _item.ItemAdicionais
            _listaDeAdicionaisAcompanhamentos.Add(String.Format(" {0}x {1}", i.Quantidade, i.Descricao))
        Next

    End Sub

    ''' <summary>
    ''' Creates the list on first use and adds the combo header and one " Nx description" line per
    ''' entry, without the grouping used by PopularItensAcompanhamento.
    ''' </summary>
    Private Sub PopularItensAcomnpanhamentoNaLista()

        If IsNothing(_item.ItemAcompanhamentos) Then
            Return
        End If

        If _item.ItemAcompanhamentos.Count = 0 Then
            Return
        End If

        If IsNothing(_listaDeAdicionaisAcompanhamentos) Then
            _listaDeAdicionaisAcompanhamentos = New List(Of String)
        End If
        _listaDeAdicionaisAcompanhamentos.Add("-- Itens do Combo --")

        For Each i In _item.ItemAcompanhamentos
            _listaDeAdicionaisAcompanhamentos.Add(String.Format(" {0}x {1}", i.Quantidade, i.Descricao))
        Next

    End Sub

    ''' <summary>
    ''' White text for Cancelado and Entregue so it stays readable on the red and blue backgrounds;
    ''' black for other statuses.
    ''' </summary>
    Private Function GetColorTextItens(statusItem As Status) As Color
        If statusItem = Status.Cancelado Or statusItem = Status.Entregue Then
            Return Color.White
        End If

        Return Color.Black
    End Function

    ''' <summary>
    ''' Clicks on the labels, table, control and icons all select the item; the buttons are not
    ''' wired here because they have their own handlers, and dynamically added rows get their own
    ''' click lambdas.
    ''' </summary>
    Private Sub SetEventoDeCliqueNosControlesPrincipais()
        AddHandler lblAtendente.Click, AddressOf SelecionarPedidoItemAtual
        AddHandler lblNome.Click, AddressOf SelecionarPedidoItemAtual
        AddHandler lblObsItem.Click, AddressOf SelecionarPedidoItemAtual
        AddHandler tblPanelMain.Click, AddressOf SelecionarPedidoItemAtual
        AddHandler Me.Click, AddressOf SelecionarPedidoItemAtual
        AddHandler imgEmPreparo.Click, AddressOf SelecionarPedidoItemAtual
        AddHandler imgEntregue.Click, AddressOf SelecionarPedidoItemAtual
        AddHandler imgPronto.Click, AddressOf SelecionarPedidoItemAtual
    End Sub

    ''' <summary>
    ''' Selection is handed entirely to the parent; sender and e are not used.
    ''' </summary>
    Private Sub SelecionarPedidoItemAtual(sender As Object, e As EventArgs)
        _frmParent.UcPedidoItem_Click(_item)
    End Sub

    Private Sub btnEntregue_Click(sender As Object, e As EventArgs) Handles btnEntregue.Click
        ' Unlike the Pronto button, selection and repaint happen only when the parent returns an
        ' updated item.
        Dim itemAtualizado = _frmParent.UcPedidoItem_Entregue(_item)
        If Not IsNothing(itemAtualizado) Then
            _item = itemAtualizado
            SelecionarPedidoItemAtual(sender, e)
            SetPropriedadeDosControles()
        End If
    End Sub

    Private Sub btnEmPreparo_Click(sender As Object, e As EventArgs) Handles btnEmPreparo.Click
        ' Selects the item before the status change, then selects again and repaints on success.
        _frmParent.UcPedidoItem_Click(_item)
        Dim itemAtualizado = _frmParent.UcPedidoItem_EmPreparo(_item)
        If Not IsNothing(itemAtualizado) Then
            _item = itemAtualizado
            SelecionarPedidoItemAtual(sender, e)
            SetPropriedadeDosControles()
        End If
    End Sub

#End Region

End Class
End Namespace

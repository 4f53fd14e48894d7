' Renders one kitchen-display order as a tile: a header with customer, order slip, table, source,
' sequence and elapsed time, a list of item sub-controls, an optional observation panel and a
' footer whose buttons and icons depend on the order's status. The constructor only stores the
' order and the parent form; all building happens in AtualizarDados, first from Load and then
' whenever the parent pushes a newer copy of the same order. Each refresh rebuilds the item list,
' the header text and colours, and the footer in that order, disposing controls it created on the
' previous pass. Every click on the tile and every footer action is forwarded to the parent form,
' which owns selection and status changes.
Imports CalraRio.Mireria.KDS.Utils
Imports CalraRio.Mireria.KDS.ViewModels

Namespace KDS.Components
Public Class UC_KDSTilePedido

    ''' <summary>
    ''' The order shown by the tile; it stays Nothing when the constructor receives Nothing, and
    ''' every build step then returns early.
    ''' </summary>
    Private _pedido As KDSPedidoViewModel
    ''' <summary>
    ''' Index of the last item control built by SetListaDeItens, e.g. 2 after a three-item order; a
    ''' refresh with no items leaves the previous value.
    ''' </summary>
    Private _ordemIdUltimo As Integer = 0
    Private _frmParent As frmKDSPainel
    ''' <summary>
    ''' One ToolTip shared by the observation label and panel, the footer date label and the status
    ''' icons; it is cleared on each refresh and disposed with the tile.
    ''' </summary>
    Private ReadOnly _ttObservacao As New ToolTip() With {
                .IsBalloon = True,
                .InitialDelay = 500,
                .ReshowDelay = 100,
                .AutoPopDelay = 5000
            }
    ''' <summary>
    ''' Set once the header click handlers are attached, so that repeated refreshes do not attach
    ''' them again.
    ''' </summary>
    Private _cliquesRegistrados As Boolean = False
    Public ReadOnly Property Pedido As KDSPedidoViewModel
        Get
            Return _pedido
        End Get
    End Property

    Public ReadOnly Property OrdemIdUltimo As Integer
        Get
            Return _ordemIdUltimo
        End Get
    End Property

    ''' <summary>
    ''' Highlights the tile while selected and reverts to black otherwise; nothing can be read back.
    ''' </summary>
    Public WriteOnly Property Selecionado As Boolean
        Set(value As Boolean)
            Me.BackColor = IIf(value, Constants.COR_SELECIONADO, Color.Black)
        End Set
    End Property

    ''' <summary>
    ''' Only stores references; building waits for Load, so the designer controls exist before
    ''' AtualizarDados touches them.
    ''' </summary>
    Public Sub New(pedido As KDSPedidoViewModel, frmParent As frmKDSPainel)
        InitializeComponent()

        If IsNothing(pedido) Then
            Return
        End If

        _pedido = pedido
        _frmParent = frmParent
    End Sub

    ''' <summary>
    ''' Marks arrow keys as handled on release so they do nothing in the tile; ProcessCmdKey below
    ''' consumes them on key down.
    ''' </summary>
    Private Sub UC_KDSTilePedido_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyValue = Keys.Left _
            Or e.KeyValue = Keys.Right _
            Or e.KeyValue = Keys.Up _
            Or e.KeyValue = Keys.Down Then

            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub UC_KDSTilePedido_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Passes the order it already holds, so the Id check in AtualizarDados matches and the
        ' first full build runs.
        AtualizarDados(_pedido)
    End Sub

    Private Sub UC_KDSTilePedido_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _ttObservacao.Dispose()
    End Sub

    ''' <summary>
    ''' Accepts only an update for the order the tile already shows; a copy with another Id is
    ''' ignored and the current content stays. Calling it with no argument returns without
    ''' rebuilding anything.
    ''' </summary>
    Public Sub AtualizarDados(Optional pedidoAtualizado As KDSPedidoViewModel = Nothing)
        If Not IsNothing(pedidoAtualizado) Then
            ' An order with Id 5 followed by an update with Id 7 returns here, so one tile never
            ' switches to another order.
            If Not IsNothing(_pedido) AndAlso Not _pedido.Id.Equals(pedidoAtualizado.Id) Then
                Return
            End If
            _pedido = pedidoAtualizado
        End If

        If IsNothing(_pedido) Then
            Return
        End If

        If IsNothing(pedidoAtualizado) Then
            Return
        End If

        ' Items come first because they stamp the order's ordering and sequence onto each item;
        ' the click registration comes last and depends on the status icon the footer creates.
        SetListaDeItens()
        SetPropriedadeDosControles()
        SetEventoDeCliqueNosControlesPrincipais()
    End Sub

    ''' <summary>
    ''' Replaces all item controls. The old ones are disposed before the panel is cleared, so
    ''' controls from the previous refresh do not linger.
    ''' </summary>
    Private Sub SetListaDeItens()
        For Each ctrlItem As Control In pnlItens.Controls.Cast(Of Control)().ToList()
            ctrlItem.Dispose()
        Next
        pnlItens.Controls.Clear()

        ' Default item width for the page layout, narrowed to 235 for ten orders per page or 300
        ' for eight; any other page size keeps 415.
        Dim larguraItens As Integer = 415

        If Global.Mireria.
            Configuracao.
            MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 10 Then

            larguraItens = 235
        End If

        If Global.Mireria.
            Configuracao.
            MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 8 Then

            larguraItens = 300
        End If

        If IsNothing(_pedido) Then
            Return
        End If

        Dim i = 0

        ' Each item receives a back-reference to its order plus the order's position and sequence,
        ' and its own index in this list; an item that arrives without an order Id inherits this
        ' order's Id.
        For Each item As KDSPedidoItemViewModel In _pedido.Itens
            If item.PedidoId = 0 Then
                item.PedidoId = _pedido.Id
            End If

            item.PedidoOrdemInterna = _pedido.OrdemInterna
            item.OrdemInterna = i
            item.Pedido = _pedido
            item.PedidoSequencia = _pedido.Sequencia

            Dim ucItem = GetUcItem(i, item)
            ' The Tag holds the item's position, e.g. 0, 1, 2 for a three-item order, matching
            ' OrdemInterna set above.
            ucItem.Tag = i

            _ordemIdUltimo = i
            ucItem.Dock = DockStyle.None
            ucItem.Size = New Size(larguraItens, ucItem.Size.Height)
            ucItem.TabStop = False
            ' A click on an item goes to the parent's item handler, not to the order selection
            ' used by the rest of the tile.
            AddHandler ucItem.Click, Sub(sender As Object, e As EventArgs) _frmParent.UcPedidoItem_Click(item)
            pnlItens.Controls.Add(ucItem)
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Builds one item control. Items that are neither cancelled nor delivered alternate stripes by
    ''' index: index 0 dark, 1 light, 2 dark; cancelled or delivered items keep the item control's
    ''' own colour.
    ''' </summary>
    Private Function GetUcItem(i As Integer, item As KDSPedidoItemViewModel) As UserControl
        Dim ucItem = New UC_KDSTilePedidoItem(item, _frmParent)

        If Not item.Status = Enums.Status.Cancelado _
            And Not item.Status = Enums.Status.Entregue Then
            ucItem.pnlBackGround.BackColor = IIf(
                i Mod 2 = 0,
                Constants.COR_ITEM_FUNDO_ESCURO,
                Constants.COR_ITEM_FUNDO_CLARO)
        End If
        ucItem.Size = New Size(ucItem.Width - 17, ucItem.Height)
        ucItem.Padding = New Padding(0, 0, 4, 0)

        Return ucItem
    End Function

    ''' <summary>
    ''' Fills the header and observation, then the footer, then colours, all from the current order;
    ''' it expects _pedido to be set, which AtualizarDados guarantees.
    ''' </summary>
    Private Sub SetPropriedadeDosControles()
        lblClienteNome.Visible =
            Global.Mireria.Configuracao.
            MireriaConfig.KDS_ExibirNomeCliente

        lblOrigem.Visible =
            Global.Mireria.Configuracao.
            MireriaConfig.KDS_ExibirOrigemPedido

        ' Missing customer name shows CONSUMIDOR, empty slip shows --, and table 0 shows --
        ' instead of a table number.
        Dim nomeCliente = IIf(String.IsNullOrEmpty(_pedido.ClienteNome), "CONSUMIDOR", _pedido.ClienteNome)
        lblClienteNome.Text = $"Cliente: {nomeCliente}"
        lblComanda.Text = IIf(String.IsNullOrEmpty(_pedido.Comanda), "--", _pedido.Comanda)
        lblMesa.Text = IIf(_pedido.Mesa = 0, "--", _pedido.Mesa)

        ' At six orders per page, header labels and footer buttons switch to smaller Tahoma fonts.
        If Global.Mireria.
           Configuracao.
           MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 6 Then

            lblClienteNome.Font = New Font("Tahoma", 9, FontStyle.Bold)
            lblComanda.Font = New Font("Tahoma", 9, FontStyle.Bold)
            lblMesa.Font = New Font("Tahoma", 9, FontStyle.Bold)
            lblOrigem.Font = New Font("Tahoma", 9, FontStyle.Bold)
            lblSequencia.Font = New Font("Tahoma", 9, FontStyle.Bold)
            btnPronto.Font = New Font("Tahoma", 8, FontStyle.Bold)
            btnEntregue.Font = New Font("Tahoma", 8, FontStyle.Bold)
        End If

        ' Clears every tooltip from the previous build before the observation and footer add
        ' theirs again, so stale texts do not remain on replaced controls.
        _ttObservacao.RemoveAll()
        SetPropriedadesDoControleObservacao()

        lblOrigem.Text = _pedido.Origem
        lblSequencia.Text = _pedido.Sequencia
        ' GetTextoTempoAtual also changes this label's font for cancelled and delivered orders;
        ' the ten-per-page block below runs afterwards and overrides it, e.g. a cancelled order
        ' ends at Tahoma 9 bold instead of 15.
        lblTempoAtual.Text = GetTextoTempoAtual()

        'ajuste tela 34 pol.
        If Global.Mireria.
           Configuracao.
           MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 10 Then

            If _pedido.GetStatusPedido() = Enums.Status.Pronto Then
                lblTempoAtual.Font = New Font("Tahoma", 12, FontStyle.Bold)
            End If

            If _pedido.GetStatusPedido() = Enums.Status.Cancelado Then
                lblTempoAtual.Font = New Font("Tahoma", 9, FontStyle.Bold)
            End If

            If _pedido.GetStatusPedido() = Enums.Status.Entregue Then
                lblTempoAtual.Font = New Font("Tahoma", 11, FontStyle.Bold)
            End If

            'inclusao de origem e tempo para caber os labels
            lblOrigem.Text = _pedido.Origem

            lblComandaLabel.Font = New Font("Tahoma", 8, FontStyle.Bold)
            lblMesaLabel.Font = New Font("Tahoma", 8, FontStyle.Bold)
            lblSequenciaLabel.Font = New Font("Tahoma", 8, FontStyle.Bold)
        End If

        ' The footer is rebuilt before the colours; the delivered layout's white date label is
        ' readable only on the blue footer set by GetColorFooter.
        SetControlesRodape()

        tblLayoutHead.BackColor = GetColorHead()
        tblLayoutFooter.BackColor = GetColorFooter()
    End Sub

    ''' <summary>
    ''' An empty observation takes the panel out of the main layout; when a later refresh brings
    ''' text, the label and panel are added back and shown.
    ''' </summary>
    Private Sub SetPropriedadesDoControleObservacao()
        If String.IsNullOrEmpty(_pedido.Observacao) Then
            tblLayoutMain.
                Controls.
                Remove(pnlObservacoes)
        Else
            lblObservacoes.Text = $"Obs: {_pedido.Observacao}"
            lblObservacoes.Visible = True
            pnlObservacoes.
                Controls.
                Add(lblObservacoes)
            pnlObservacoes.Visible = True

            tblLayoutMain.
                Controls.
                Add(pnlObservacoes)

            ' The shared ToolTip holds the full text in case the label cuts it off.
            _ttObservacao.SetToolTip(lblObservacoes, _pedido.Observacao)
            _ttObservacao.SetToolTip(pnlObservacoes, _pedido.Observacao)
        End If
    End Sub

    ''' <summary>
    ''' Returns the status word for cancelled, ready and delivered orders, and otherwise the current
    ''' preparation minutes converted to hours and minutes; the cancelled and delivered branches
    ''' also resize the label's font.
    ''' </summary>
    Private Function GetTextoTempoAtual() As String
        Dim statusPedido = _pedido.GetStatusPedido()

        If statusPedido = Enums.Status.Cancelado Then
            lblTempoAtual.Font = New Font("Tahoma", 15)
            Return "Cancelado"
        ElseIf statusPedido = Enums.Status.Pronto Then
            Return "Pronto!"
        ElseIf statusPedido = Enums.Status.Entregue Then
            lblTempoAtual.Font = New Font("Tahoma", 18)
            Return "Entregue"
        Else
            Return Utils.Util.ConvertMinutesToHoursAndMinutes(_pedido.TempoDePreparoAtual)
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the footer. Both control collections are first copied into lists, so removing
    ''' controls does not change the collection being enumerated.
    ''' </summary>
    Private Sub SetControlesRodape()
        Dim removerControles As New List(Of Object)

        For Each CtrlToRemove In tblLayoutFooter.Controls
            removerControles.Add(CtrlToRemove)
        Next

        For Each CtrlRemover In removerControles
            tblLayoutFooter.Controls.Remove(CtrlRemover)
            ' Only labels are disposed; the four designer buttons are just detached and added back
            ' below.
            If TypeOf CtrlRemover Is Label Then DirectCast(CtrlRemover, Control).Dispose()
        Next

        Dim removerControlesPainel As New List(Of Object)

        For Each Ctrl In pnlFooter.Controls
            removerControlesPainel.Add(Ctrl)
        Next

        For Each CtrlRemover In removerControlesPainel

            ' Status icons and the priority label from the previous pass live in this panel and
            ' are disposed here, before new ones are created.
            If TypeOf CtrlRemover Is PictureBox _
 Or TypeOf CtrlRemover Is Label Then
                pnlFooter.Controls.Remove(CtrlRemover)
                DirectCast(CtrlRemover, Control).Dispose()
            End If
        Next

        ' All four buttons are added back visible first; each status branch below then removes the
        ' ones it does not use.
        btnPronto.Visible = True
        tblLayoutFooter.Controls.Add(btnPronto)

        btnEntregue.Visible = True
        tblLayoutFooter.Controls.Add(btnEntregue)

        btnConfirmar.Visible = True
        tblLayoutFooter.Controls.Add(btnConfirmar)

        btnDesfazer.Visible = True
        tblLayoutFooter.Controls.Add(btnDesfazer)

        Dim statusPedido = _pedido.GetStatusPedido()

        ' A cancelled order shows no buttons and no opening date or icon.
        If statusPedido = Enums.Status.Cancelado Then
            btnPronto.Visible = False
            btnEntregue.Visible = False
            btnConfirmar.Visible = False
            btnDesfazer.Visible = False

            Return
        End If

        ' Opening date and time on two lines, built from the order's open timestamp.
        Dim dataHoraTexto As String = $"{_pedido.DataHoraAbertura.ToShortDateString}{vbCrLf}{_pedido.DataHoraAbertura.ToLongTimeString}"

        Dim lbDatahoraAbertura = New Label() With {
            .Font = New Font("Tahoma", 7),
            .Margin = New Padding(0, 6, 0, 0),
            .ForeColor = Color.DarkSlateGray,
            .Text = dataHoraTexto
        }
        AddHandler lbDatahoraAbertura.Click, AddressOf SelecionarPedidoAtual

        ' At ten orders per page the date label shows only an ellipsis, with the full date and
        ' time in the tooltip.
        If Global.Mireria.
            Configuracao.
            MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 10 Then

            lbDatahoraAbertura.Font = New Font("Tahoma", 9)
            lbDatahoraAbertura.Text = "..."

            _ttObservacao.SetToolTip(lbDatahoraAbertura, dataHoraTexto)
        End If

        ' When every item is cancelled only Confirmar remains. An order with zero items also lands
        ' here, since 0 cancelled equals 0 items.
        If _pedido.Itens.Where(Function(i) i.Status = Enums.Status.Cancelado).Count = _pedido.Itens.Count = True Then
            btnConfirmar.Visible = True
            tblLayoutFooter.Controls.Remove(btnDesfazer)
            tblLayoutFooter.Controls.Remove(btnPronto)
            tblLayoutFooter.Controls.Remove(btnEntregue)
        Else
            ' A delivered order keeps only Desfazer, with the date label in white in the first
            ' cell.
            If statusPedido = Enums.Status.Entregue Then
                btnDesfazer.Visible = True
                tblLayoutFooter.Controls.Remove(btnConfirmar)
                tblLayoutFooter.Controls.Remove(btnPronto)
                tblLayoutFooter.Controls.Remove(btnEntregue)
                lbDatahoraAbertura.ForeColor = Color.White
                tblLayoutFooter.Controls.Add(lbDatahoraAbertura, 0, 0)
            Else
                ' Open orders keep Pronto and Entregue and show a status icon chosen by status in
                ' the footer panel.
                btnPronto.Visible = True
                btnEntregue.Visible = True
                tblLayoutFooter.Controls.Remove(btnConfirmar)
                tblLayoutFooter.Controls.Remove(btnDesfazer)
                tblLayoutFooter.Controls.Remove(_pnlStatusPrioridade)
                tblLayoutFooter.Controls.Remove(_imgStatusPedido)
                _pnlStatusPrioridade.Controls.Remove(_labelPrioridade)
                _pnlStatusPrioridade.Controls.Remove(_imgStatusPedido)

                If (statusPedido = Enums.Status.EmEspera _
                    Or statusPedido = Enums.Status.Cancelado _
                    Or statusPedido = Enums.Status.Entregue) Then

                    Dim resourceIcon As Bitmap = My.Resources.Branco
                    SetIconeStatus(resourceIcon)
                End If

                If statusPedido = Enums.Status.EmPreparo Then
                    Dim resourceIcon As Bitmap = My.Resources.status_fire
                    SetIconeStatus(resourceIcon)
                End If

                If statusPedido = Enums.Status.Atrasado Then
                    Dim resourceIcon As Bitmap = My.Resources.status_atrasado
                    SetIconeStatus(resourceIcon)
                End If

                If statusPedido = Enums.Status.Pronto Then
                    Dim resourceIcon As Bitmap = My.Resources.icon_check_small
                    SetIconeStatus(resourceIcon)
                End If

                ' A priority above zero adds a warning icon and a red number beside the status
                ' icon, unless the order is ready. Example: in preparation with priority 2 shows
                ' the fire icon, then the warning icon with tooltip Nível de prioridade 2! and a
                ' red 2.
                If Not statusPedido = Enums.Status.Pronto _
                    And _pedido.Prioridade > 0 Then

                    Dim resourceIcon As Bitmap = My.Resources.Exclamation
                    SetIconeStatus(resourceIcon, $"Nível de prioridade {_pedido.Prioridade}!")

                    _labelPrioridade = New Label With {
                            .Text = _pedido.Prioridade,
                            .ForeColor = Color.Red,
                            .Font = New Font("Tahoma", 20, FontStyle.Bold),
                            .Size = New Size(30, 30),
                            .Margin = New Padding(0),
                            .Dock = DockStyle.Right
                        }

                    pnlFooter.Controls.Add(_imgStatusPedido)
                    pnlFooter.Controls.Add(_labelPrioridade)

                    ' Restores column 0 to 100% and column 3 to 0% after SetIconeStatus set them
                    ' to 90% and 10%.
                    tblLayoutFooter.ColumnStyles(0) = New ColumnStyle(SizeType.Percent, 100)
                    tblLayoutFooter.ColumnStyles(3) = New ColumnStyle(SizeType.Percent, 0)
                End If

                pnlFooter.Padding = New Padding(0, 0, 3, 0)

                lbDatahoraAbertura.ForeColor = Color.DarkSlateGray

                tblLayoutFooter.Controls.Add(lbDatahoraAbertura, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaced on every SetIconeStatus call, so this always refers to the latest icon created.
    ''' </summary>
    Private _imgStatusPedido As New PictureBox
    Private _pnlStatusPrioridade As New FlowLayoutPanel
    Private _labelPrioridade As New Label

    ''' <summary>
    ''' Creates a new icon docked right in the footer panel, whose click selects the order, and sets
    ''' footer columns 0 and 3 to 90% and 10%; an empty tooltip text attaches no visible tip.
    ''' </summary>
    Private Sub SetIconeStatus(img As Bitmap, Optional textotoolTip As String = "")
        _imgStatusPedido = New PictureBox With {
                .Image = img,
                .SizeMode = PictureBoxSizeMode.Zoom,
                .Size = New Size(25, 25),
                .Margin = New Padding(0, 0, 3, 0),
                .Dock = DockStyle.Right
            }

        _ttObservacao.SetToolTip(_imgStatusPedido, textotoolTip)

        AddHandler _imgStatusPedido.Click, AddressOf SelecionarPedidoAtual

        pnlFooter.Controls.Add(_imgStatusPedido)

        tblLayoutFooter.ColumnStyles(0) = New ColumnStyle(SizeType.Percent, 90)
        tblLayoutFooter.ColumnStyles(3) = New ColumnStyle(SizeType.Percent, 10)
    End Sub

    ''' <summary>
    ''' Resets header text to white on each call, then chooses the header colour by status; a late
    ''' order switches the text to black for contrast with yellow. Statuses not listed fall back to
    ''' dark grey.
    ''' </summary>
    Private Function GetColorHead() As Color
        lblComandaLabel.ForeColor = Color.White
        lblComanda.ForeColor = Color.White
        lblMesa.ForeColor = Color.White
        lblMesaLabel.ForeColor = Color.White
        lblClienteNome.ForeColor = Color.White
        lblSequencia.ForeColor = Color.White
        lblSequenciaLabel.ForeColor = Color.White

        If _pedido.GetStatusPedido() = Enums.Status.Pronto Then
            Return Constants.COR_VERDE
        ElseIf _pedido.GetStatusPedido() = Enums.Status.Cancelado Then
            Return Constants.COR_VERMELHA
        ElseIf _pedido.GetStatusPedido() = Enums.Status.Entregue Then
            Return Constants.COR_AZUL
        ElseIf _pedido.GetStatusPedido() = Enums.Status.Prioridade Then
            Return Constants.COR_ROXO
        ElseIf _pedido.GetStatusPedido() = Enums.Status.EmPreparo Then
            Return Constants.COR_LARANJA
        ElseIf _pedido.GetStatusPedido() = Enums.Status.Atrasado Then
            lblComanda.ForeColor = Color.Black
            lblComandaLabel.ForeColor = Color.Black
            lblMesa.ForeColor = Color.Black
            lblMesaLabel.ForeColor = Color.Black
            lblSequencia.ForeColor = Color.Black
            lblSequenciaLabel.ForeColor = Color.Black
            lblClienteNome.ForeColor = Color.Black

            Return Constants.COR_AMARELA
        Else
            Return Constants.COR_CINZA_ESCURO
        End If
    End Function

    ''' <summary>
    ''' Blue only for delivered orders, matching the white date label that layout uses; white
    ''' otherwise.
    ''' </summary>
    Private Function GetColorFooter() As Color
        If _pedido.GetStatusPedido() = Enums.Status.Entregue Then
            Return Constants.COR_AZUL
        Else
            Return Constants.COR_BRANCA
        End If
    End Function

    ''' <summary>
    ''' The handlers that select the order are attached once per tile; without the flag, every
    ''' refresh would add another set and one click would notify the parent several times.
    ''' </summary>
    Private Sub SetEventoDeCliqueNosControlesPrincipais()
        If Not _cliquesRegistrados Then
        _cliquesRegistrados = True
        AddHandler lblComanda.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblComandaLabel.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblClienteNome.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblMesa.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblMesaLabel.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblOrigem.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblSequencia.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblSequenciaLabel.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblTempoAtual.Click, AddressOf SelecionarPedidoAtual
        AddHandler pnlItens.Click, AddressOf SelecionarPedidoAtual
        AddHandler lblObservacoes.Click, AddressOf SelecionarPedidoAtual
        AddHandler tblLayoutFooter.Click, AddressOf SelecionarPedidoAtual
        AddHandler tblLayoutHead.Click, AddressOf SelecionarPedidoAtual
        AddHandler pnlObservacoes.Click, AddressOf SelecionarPedidoAtual
        AddHandler pnlFooter.Click, AddressOf SelecionarPedidoAtual
        AddHandler pnlSeparadorHeadUm.Click, AddressOf SelecionarPedidoAtual
        AddHandler pnlSeparadorHeadDois.Click, AddressOf SelecionarPedidoAtual
        AddHandler pnlSeparadorCabecalhoTres.Click, AddressOf SelecionarPedidoAtual
        AddHandler pnlTempoOrigem.Click, AddressOf SelecionarPedidoAtual
        End If
        ' The status icon is recreated on each refresh, so this handler goes on the newest
        ' instance; removing it first keeps a single subscription if the same instance is seen
        ' twice.
        RemoveHandler _imgStatusPedido.Click, AddressOf ShowToolTipsStatusPedido
        AddHandler _imgStatusPedido.Click, AddressOf ShowToolTipsStatusPedido
    End Sub

    ''' <summary>
    ''' Only for orders in priority status, this sets the status icon's tooltip to the priority
    ''' level.
    ''' </summary>
    Private Sub ShowToolTipsStatusPedido(sender As Object, e As EventArgs)
        If _pedido.GetStatusPedido() = Enums.Status.Prioridade Then
            _ttObservacao.SetToolTip(_imgStatusPedido, $"Nível de prioridade {_pedido.Prioridade}!")
        End If
    End Sub

    Private Sub SelecionarPedidoAtual(sender As Object, e As EventArgs)
        _frmParent.UcPedido_Click(_pedido)
    End Sub

    ''' <summary>
    ''' Returning True for the arrow keys marks them as handled, so base command-key processing
    ''' never runs for them in this tile.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down

                Return True ' Indica que o comando foi manipulado

        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Each footer action first selects this order in the parent, then asks for the status change.
    ''' </summary>
    Private Sub btnPronto_Click(sender As Object, e As EventArgs) Handles btnPronto.Click
        _frmParent.UcPedido_Click(_pedido)
        _frmParent.UcPedido_Pronto(_pedido)
    End Sub

    Private Sub btnEntregue_Click(sender As Object, e As EventArgs) Handles btnEntregue.Click
        _frmParent.UcPedido_Click(_pedido)
        _frmParent.UcPedido_Entregue(_pedido)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        _frmParent.UcPedido_Click(_pedido)
        _frmParent.UcPedido_Confirmar(_pedido)
    End Sub

    ''' <summary>
    ''' The panel is reloaded only when the parent reports that the undo took effect; any exception
    ''' is shown to the user instead of propagating.
    ''' </summary>
    Private Sub btnDesfazer_Click(sender As Object, e As EventArgs) Handles btnDesfazer.Click
        Try
            _frmParent.UcPedido_Click(_pedido)

            If _frmParent.UcPedido_Desfazer(_pedido) = True Then
                _frmParent.CarregarPainel()
            End If
        Catch ex As Exception
            MessageBox.Show($"Ops, não conseguimos concluir a ação: {ex.Message}")
        End Try
    End Sub

End Class
End Namespace

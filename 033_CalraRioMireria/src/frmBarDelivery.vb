' Takes telephone delivery orders. A Load step fills the attendant and deliverer lists, then a
' typed or received phone number is looked up on BgWorkerTelefoneChamado to fill the client,
' address, fee and that client's last delivery order. Goods chosen by ID or barcode are priced
' from the selected table and kept in mItens, each row linked to its grid row by guid_item, while
' AtualizarTotais recomputes the labels after every change. Finishing validates the form, confirms
' the deliverer, and inserts a Pedido followed by its PedidoItems on the remote database. It then
' copies the order into mUltimoPedido and mUltimoItens for the reprint buttons and clears the
' screen. An optional caller-ID device (objBina) raises events on its own thread, which reach the
' grid, the log box and the tray balloon through BeginInvoke.
Imports System.Threading
Imports BinaForAccess
Imports Newtonsoft.Json
Imports Alrarel.VideoAjuda.API.Resources
Imports Mireria
Imports Mireria.ApiManager.Modelos.Entrada.UberEats
Imports Mireria.Configuracao.Modelos
Imports Mireria.DataManager.Modelo

Partial Public Class frmBarDelivery
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbQuantidade As System.Windows.Forms.Label
    Friend WithEvents txtQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgMercadorias As System.Windows.Forms.DataGridView
    Friend WithEvents cbTipoPagamento As System.Windows.Forms.ComboBox
    Friend WithEvents dgLigacoesRecebidas As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Protected Friend WithEvents txtObservacao As TextBox
    ''' <summary>
    ''' Runs the client lookup off the UI thread; its DoWork hands the result back with Invoke, and
    ''' its IsBusy state is what stops a second search from starting.
    ''' </summary>
    Public WithEvents BgWorkerTelefoneChamado As ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Tray icon for incoming-call balloons; clicking it starts a lookup of the last call, and
    ''' FormClosed hides it.
    ''' </summary>
    Friend WithEvents ligacaoRecebidaNotify As NotifyIcon
    ''' <summary>
    ''' Enabled by Deactivate; each tick does nothing until LiberarFoco is False, and then it stops
    ''' itself.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lbValorItem As Label
    Friend WithEvents Label2 As Label
    ''' <summary>
    ''' Receives each raw buffer line from the caller-ID device, appended on the UI thread.
    ''' </summary>
    Friend WithEvents txtBinaLOG As TextBox
    ''' <summary>
    ''' codMercadoria, descr and qtde are the columns of dgUltimoPedido; the repeat button reads the
    ''' goods ID and quantity back from the first and third of them.
    ''' </summary>
    Friend WithEvents codMercadoria As DataGridViewTextBoxColumn
    Friend WithEvents descr As DataGridViewTextBoxColumn
    Friend WithEvents qtde As DataGridViewTextBoxColumn
    Friend WithEvents lbTotalDescontoPromocao As Label
    ''' <summary>
    ''' Column of dgLigacoesRecebidas holding the received number that a cell click sends to
    ''' AtenderLigacao.
    ''' </summary>
    Friend WithEvents telefone As DataGridViewTextBoxColumn
    Friend WithEvents lbSubTotal As Label
    Friend WithEvents btnClienteEditar As Button
    Friend WithEvents lbTabelaPreco As Label
    Friend WithEvents cbTabelaPreco As ComboBox
    Friend WithEvents id As DataGridViewTextBoxColumn
    Friend WithEvents Cod As DataGridViewTextBoxColumn
    Friend WithEvents Descricao As DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As DataGridViewTextBoxColumn
    Friend WithEvents Preco As DataGridViewTextBoxColumn
    Friend WithEvents ValorTotal As DataGridViewTextBoxColumn
    Friend WithEvents Cancelado As DataGridViewCheckBoxColumn
    Friend WithEvents btnAddAdicional As DataGridViewImageColumn
    ''' <summary>
    ''' Holds each item's guid_item, the key that the cancel and accompaniment actions use to find
    ''' the matching PedidoItem in mItens, so row order and list order never have to agree.
    ''' </summary>
    Friend WithEvents GUIDItem As DataGridViewTextBoxColumn
    Friend WithEvents observacao As DataGridViewTextBoxColumn
    Friend WithEvents Label10 As Label
    Friend WithEvents pnlPrincipal As Panel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo

    ''' <summary>
    ''' Shared, so every open instance of this form sees the same value, and each new instance
    ''' resets it to False in its constructor.
    ''' </summary>
    Public Shared Property AbrirGerenciamento As Boolean

    ''' <summary>
    ''' Starts True, so cancelling asks for confirmation unless this is turned off first.
    ''' </summary>
    Dim confirmarCancelamento As Boolean = True

    ''' <summary>
    ''' Declared WithEvents, so any Handles objBina handlers fire only while this field holds an
    ''' instance. Assigning a new instance moves them to it.
    ''' </summary>
    Private WithEvents objBina As API

    Private mTipo As TipoFormularioLancamento

    ''' <summary>
    ''' Orders use the Normal price table until another table is chosen.
    ''' </summary>
    Private mTabelaPreco As Global.Mireria.Configuracao.Modelos.Tipos.Preco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.Normal

    ''' <summary>
    ''' Timer1_Tick acts only while this is False and sets it back to True once the form has been
    ''' raised.
    ''' </summary>
    Dim LiberarFoco As Boolean = True

    ''' <summary>
    ''' Backing field of MesaSelecionada, set only by the constructor in the code shown.
    ''' </summary>
    Private _mesaSelecionada As Mesa

    Private Property MesaSelecionada() As Mesa
        Get
            Return _mesaSelecionada
        End Get
        Set(ByVal value As Mesa)
            _mesaSelecionada = value
        End Set
    End Property

    ''' <summary>
    ''' mMesa may be Nothing, so MesaSelecionada can be empty and callers must check it before
    ''' use.
    ''' </summary>
    Public Sub New(ByVal Tipo As TipoFormularioLancamento, Optional mMesa As Mesa = Nothing)

        ' This call is required by the designer.
        InitializeComponent()
        mTipo = Tipo
        MesaSelecionada = mMesa
        ' Clears the shared flag left set by any earlier instance of this form.
        AbrirGerenciamento = False
        ' The handler is attached once per construction, so each instance created adds one
        ' more handler to this event.
        AddHandler Fiscal.NFCeImpressora.NFCeImpressora.ImpresaoFinalizada, AddressOf ObterFoco

    End Sub

    ''' <summary>
    ''' Handler for the NFC-e printer's print-finished event; it is attached in the constructor and
    ''' detached in FormClosed.
    ''' </summary>
    Private Sub ObterFoco()
        Me.Focus()
    End Sub

#Region "Controles"

    ''' <summary>
    ''' Each Get function below creates its object on first call and then always returns that
    ''' cached instance. The connection settings are read only then, so configuration changes
    ''' made later do not reach an instance that already exists.
    ''' </summary>
    Private mControlePedido As DataManager.Controle.ControlePedido
    ''' <summary>
    ''' Used for the client-history lookup on the worker thread and for inserting the finished
    ''' order, so both paths share one instance.
    ''' </summary>
    Private Function GetControlePedido() As DataManager.Controle.ControlePedido

        If mControlePedido Is Nothing Then
            ' Orders, order items, compositions and remote goods use ServidorTipo with the
            ' Remoto location.
            mControlePedido = New DataManager.Controle.ControlePedido(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Remoto))
            ' Servidor and Local repeat the server type and location passed to the connection
            ' string factory. Change them together, or the object will report a target that
            ' does not match its connection.
            mControlePedido.Servidor = Configuracao.MireriaConfig.ServidorTipo
            mControlePedido.Local() = Configuracao.Enuns.TipoLocal.Remoto
        End If

        Return mControlePedido
    End Function

    Private mControlePedidoItem As DataManager.Controle.ControlePedidoItem
    ''' <summary>
    ''' Used both to read the last order's items and to insert each item of a new order on the
    ''' remote database.
    ''' </summary>
    Private Function GetControlePedidoItem() As DataManager.Controle.ControlePedidoItem

        If mControlePedidoItem Is Nothing Then
            mControlePedidoItem = New DataManager.Controle.ControlePedidoItem(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Remoto))
            mControlePedidoItem.Servidor = Configuracao.MireriaConfig.ServidorTipo
            mControlePedidoItem.Local() = Configuracao.Enuns.TipoLocal.Remoto
        End If

        Return mControlePedidoItem
    End Function

    Private mControlePedidoItemComposicao As DataManager.Controle.ControlePedidoItemComposicao
    Private Function GetControlePedidoItemComposicao() As DataManager.Controle.ControlePedidoItemComposicao

        If mControlePedidoItemComposicao Is Nothing Then
            mControlePedidoItemComposicao = New DataManager.Controle.ControlePedidoItemComposicao(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Remoto))
            mControlePedidoItemComposicao.Servidor = Configuracao.MireriaConfig.ServidorTipo
            mControlePedidoItemComposicao.Local() = Configuracao.Enuns.TipoLocal.Remoto
        End If

        Return mControlePedidoItemComposicao
    End Function

    Private mControleMesaConfig As DataManager.Controle.ControleMesaConfig
    Private Function GetControleMesaConfig() As DataManager.Controle.ControleMesaConfig

        If mControleMesaConfig Is Nothing Then
            ' Table data (configuration, tables, table items and add-ons) uses BAR_TipoBanco
            ' with the Local location rather than the remote server used for orders.
            mControleMesaConfig = New DataManager.Controle.ControleMesaConfig(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Local))
            mControleMesaConfig.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesaConfig.Local() = Configuracao.Enuns.TipoLocal.Local
        End If

        Return mControleMesaConfig
    End Function

    Private mControleMesa As DataManager.Controle.ControleMesa
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa

        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Local))
            mControleMesa.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesa.Local() = Configuracao.Enuns.TipoLocal.Local
        End If

        Return mControleMesa
    End Function

    Private mControleMercadoriaRemoto As DataManager.Controle.ControleMercadoria
    ''' <summary>
    ''' The goods lookup used by BuscarMercadoria and by the repeat-last-order button, so goods
    ''' always come from the remote database by ID or barcode.
    ''' </summary>
    Private Function GetControleMercadoriaRemoto() As DataManager.Controle.ControleMercadoria

        If mControleMercadoriaRemoto Is Nothing Then
            mControleMercadoriaRemoto = New DataManager.Controle.ControleMercadoria(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Remoto))
            mControleMercadoriaRemoto.Servidor = Configuracao.MireriaConfig.ServidorTipo
            mControleMercadoriaRemoto.Local() = Configuracao.Enuns.TipoLocal.Remoto
        End If

        Return mControleMercadoriaRemoto
    End Function

    Private mControleMesaItem As DataManager.Controle.ControleMesaItem
    Private Function GetControleMesaItem() As DataManager.Controle.ControleMesaItem

        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New DataManager.Controle.ControleMesaItem(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Local))
            mControleMesaItem.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local() = Configuracao.Enuns.TipoLocal.Local
        End If

        Return mControleMesaItem
    End Function

    Private mControleMercadoriaLoja As DataManager.Controle.ControleMercadoriaLoja
    Private Function GetControleMercadoriaLoja() As DataManager.Controle.ControleMercadoriaLoja

        If mControleMercadoriaLoja Is Nothing Then
            ' Built with the Loja location. GetControleMercadoriaLojaRemoto builds a second
            ' object of the same type for Remoto, so the two caches are separate and must not
            ' be merged.
            mControleMercadoriaLoja = New DataManager.Controle.ControleMercadoriaLoja(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Loja))
            mControleMercadoriaLoja.Servidor = Configuracao.MireriaConfig.ServidorTipo
            mControleMercadoriaLoja.Local() = Configuracao.Enuns.TipoLocal.Loja
        End If

        Return mControleMercadoriaLoja
    End Function

    Private mControleMercadoriaLojaRemoto As DataManager.Controle.ControleMercadoriaLoja
    Private Function GetControleMercadoriaLojaRemoto() As DataManager.Controle.ControleMercadoriaLoja

        If mControleMercadoriaLojaRemoto Is Nothing Then
            ' Same type as GetControleMercadoriaLoja but bound to the Remoto location. Pick
            ' the getter by which database the goods data must come from.
            mControleMercadoriaLojaRemoto = New DataManager.Controle.ControleMercadoriaLoja(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Remoto))
            mControleMercadoriaLojaRemoto.Servidor = Configuracao.MireriaConfig.ServidorTipo
            mControleMercadoriaLojaRemoto.Local() = Configuracao.Enuns.TipoLocal.Remoto
        End If

        Return mControleMercadoriaLojaRemoto
    End Function
    Private mControleMesaItemAcomp As DataManager.Controle.ControleMesaItemAcomp
    Private Function GetControleMesaItemAcomp() As DataManager.Controle.ControleMesaItemAcomp

        If mControleMesaItemAcomp Is Nothing Then
            mControleMesaItemAcomp = New DataManager.Controle.ControleMesaItemAcomp(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Local))
            mControleMesaItemAcomp.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesaItemAcomp.Local() = Configuracao.Enuns.TipoLocal.Local
        End If

        Return mControleMesaItemAcomp
    End Function

#End Region

#Region "Lançamento"

    ''' <summary>
    ''' Designer container; Dispose releases it only when disposing is True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The Finally runs the base disposal even if releasing the designer components throws.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Loaded once on Load from the local database; attendant lookup and the deliverer list both
    ''' read it, so it must be filled before any attendant code is checked.
    ''' </summary>
    Dim listaAtendentes As List(Of Vendedor)
    ''' <summary>
    ''' Set only by a successful SelecionarAtendente; finishing refuses to save without it, and each
    ''' new item records its ID and name.
    ''' </summary>
    Private mAtendente As Vendedor
    ''' <summary>
    ''' Client found for the current phone, or Nothing when the name is typed by hand; the saved
    ''' order then gets ClienteID 0 and no CNPJ.
    ''' </summary>
    Private mCliente As Cliente
    ''' <summary>
    ''' All lines of the order being taken, cancelled ones included (flagged, not removed), in the
    ''' same order as they were added to dgMercadorias.
    ''' </summary>
    Private mItens As New List(Of PedidoItem)
    ''' <summary>
    ''' Goods chosen by SelecionarMercadoria and waiting for a quantity; it is reset to Nothing
    ''' after each item is added.
    ''' </summary>
    Private mMercadoria As Mercadoria
    ''' <summary>
    ''' Either the order just saved or the client's last delivery order from the phone lookup; the
    ''' reprint buttons do nothing while it is Nothing.
    ''' </summary>
    Private mUltimoPedido As Pedido
    ''' <summary>The items of mUltimoPedido, for the reprints.</summary>
    Private mUltimoItens As New List(Of PedidoItem)

    ''' <summary>
    ''' Reversing the list and calling BringToFront on each control keeps the panel's controls in
    ''' their designer order while restacking them.
    ''' </summary>
    Private Sub frmBarDelivery_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Under Mono the transparent gbIdentificacao, last in pnLancamento's order (the back), is
        ' stacked over the phone, client, address and reference boxes (as frmNFCeApi's pnContent).
        pnLancamento.Controls.Cast(Of Control)().Reverse().ToList().ForEach(Sub(controle) controle.BringToFront())
        listaAtendentes = DataManager.Util.ControleFactory(Of Vendedor).GetLocal.BuscarTodos()
        ' The deliverers are the staff of function 2, as frmBarDeliveryConfirmar offers them.
        Dim entregadores As New List(Of Vendedor) From {New Vendedor With {.ID = 0, .Nome = String.Empty}}
        entregadores.AddRange(listaAtendentes.Where(Function(f) f.CodigoFuncao = 2))
        cbEntregador.DataSource = entregadores
        cbEntregador.DisplayMember = "Nome"
        cbEntregador.ValueMember = "ID"
        ' Raises SelectedIndexChanged when the index actually changes, which maps entry 0 to the
        ' Normal table.
        cbTabelaPreco.SelectedIndex = 0
        ' The remaining steps run in order: the phone autocomplete, the caller-ID module, the
        ' zeroed totals, and finally focus on the attendant box, which is the first box to fill.
        AtualizarCadastros()
        IniciarIdentificadorChamadas()
        AtualizarTotais()
        txtAtendente.Select()
    End Sub

    ''' <summary>F6: the phones the phone box completes from.</summary>
    Private Sub AtualizarCadastros()
        ' Cleared first so that each F6 refresh replaces the list instead of adding duplicates;
        ' only clients with a non-empty Fone are offered.
        txtTelefone.AutoCompleteCustomSource.Clear()
        txtTelefone.AutoCompleteCustomSource.AddRange(DataManager.Util.ControleFactory(Of Cliente).GetLocal.BuscarTodos().Where(Function(c) Not String.IsNullOrEmpty(c.Fone)).Select(Function(c) c.Fone).ToArray())
    End Sub

    ''' <summary>
    ''' With the module disabled objBina stays Nothing, which btnLigar reports and FormClosed skips.
    ''' Assigning the WithEvents field attaches the Handles objBina handlers before monitoring
    ''' starts.
    ''' </summary>
    Private Sub IniciarIdentificadorChamadas()
        If Not MireriaConfig.Modulos_IdentificadorChamadasHabilitar Then Return
        objBina = New API()
        objBina.Porta = MireriaConfig.Modulos_IdentificadorChamadasPorta
        objBina.IniciarMonitoramento()
    End Sub

    ''' <summary>
    ''' Asks only when at least one item is not cancelled; answering No keeps the form open. The F12
    ''' path closes through here too, so it can be refused the same way.
    ''' </summary>
    Private Sub frmBarDelivery_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If confirmarCancelamento AndAlso mItens.Any(Function(i) Not i.Cancelado) AndAlso
            MessageBox.Show("Cancelar o pedido em lançamento?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmBarDelivery_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The event is shared, so without this removal the closed form would stay referenced and
        ' its ObterFoco would keep being called.
        RemoveHandler Fiscal.NFCeImpressora.NFCeImpressora.ImpresaoFinalizada, AddressOf ObterFoco
        ' Monitoring stops before disconnecting, and setting the field to Nothing then detaches
        ' the WithEvents handlers.
        If objBina IsNot Nothing Then
            objBina.FinalizarMonitoramento()
            objBina.Desconectar()
            objBina = Nothing
        End If
        ligacaoRecebidaNotify.Visible = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' As frmBarLancamento: the form comes back once after something sets LiberarFoco to False.
        If LiberarFoco = False Then
            ' Disabled first so that the window is raised only once per deactivation.
            Timer1.Enabled = False
            frmBarLancamento.SetForegroundWindow(Me.Handle)
            frmBarLancamento.ShowWindow(Me.Handle, 5)
            LiberarFoco = True
        End If
    End Sub

    ''' <summary>
    ''' Starts the timer each time the form loses activation; the timer keeps ticking harmlessly
    ''' until LiberarFoco is False.
    ''' </summary>
    Private Sub frmBarDelivery_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Timer1.Enabled = True
    End Sub

    Private Sub frmBarDelivery_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' Calls the button handler itself, so F3 goes through exactly the same checks and
                ' confirmation as a click.
                btnFinalizarPedido_Click(btnFinalizarPedido, EventArgs.Empty)
            Case Keys.F6
                AtualizarCadastros()
            Case Keys.F7
                btnConsultaPreco_Click(btnConsultaPreco, EventArgs.Empty)
            Case Keys.F10
                txtObservacao.Select()
            Case Keys.F11
                AcompanhamentosItem()
            Case Keys.F12
                ' The caller opens the delivery manager when the form closes with this flag on.
                AbrirGerenciamento = True
                Me.Close()
            ' Other keys return without setting Handled, so they still reach the focused control.
            Case Else
                Return
        End Select
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Alt+B picks a neighbourhood fee. The free-fee box is unchecked because TaxaEntrega returns 0
    ''' while it is checked, which would hide the chosen fee; the fee is written with two decimals
    ''' in the current culture.
    ''' </summary>
    Private Sub frmBarDelivery_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.Alt AndAlso e.KeyCode = Keys.B Then
            Using frm As New frmBarBairroTaxaEntrega
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    chTaxadeEntrega.Checked = False
                    txtTaxadeEntrega.Text = frm.TaxaSelecionada.ToString("N2")
                    AtualizarTotais()
                End If
            End Using
            e.Handled = True
        End If
    End Sub

    Private Sub frmBarDelivery_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Enter moves between the boxes (each box's own handler); the form swallows the beep.
        If e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter chain: address goes to reference, reference to goods, observation to quantity, and
    ''' deliverer to the finish button.
    ''' </summary>
    Private Sub txtEndenrecoEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEndenrecoEntrega.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            txtPontoReferencia.Select()
        End If
    End Sub

    Private Sub txtPontoReferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPontoReferencia.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            txtMercadoria.Select()
        End If
    End Sub

    ''' <summary>
    ''' Trimmed on leaving, so the saved Mensagem and the join below carry no stray spaces.
    ''' </summary>
    Private Sub txtPontoReferencia_Leave(sender As Object, e As EventArgs) Handles txtPontoReferencia.Leave
        txtPontoReferencia.Text = txtPontoReferencia.Text.Trim()
    End Sub

    Private Sub txtObservacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObservacao.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            txtQuantidade.Select()
        End If
    End Sub

    Private Sub cbEntregador_KeyDown(sender As Object, e As KeyEventArgs) Handles cbEntregador.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            btnFinalizarPedido.Select()
        End If
    End Sub

    ''' <summary>
    ''' Maps the combo position to a table: 0 Normal, 1 A, 2 B, 3 C, and -1 (no selection) falls
    ''' back to Normal through Math.Max. For example, index 2 gives B. The combo's entries must keep
    ''' this order, and only items added afterwards use the new table.
    ''' </summary>
    Private Sub cbTabelaPreco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTabelaPreco.SelectedIndexChanged
        Dim tabelas = {Global.Mireria.Configuracao.Modelos.Tipos.Preco.Normal, Global.Mireria.Configuracao.Modelos.Tipos.Preco.A,
                       Global.Mireria.Configuracao.Modelos.Tipos.Preco.B, Global.Mireria.Configuracao.Modelos.Tipos.Preco.C}
        mTabelaPreco = tabelas(Math.Max(cbTabelaPreco.SelectedIndex, 0))
    End Sub

#End Region

#Region "Atendente"

    ''' <summary>
    ''' Looks the code up in the unfiltered list loaded on Load. An unknown code clears the text and
    ''' sends focus back to the box.
    ''' </summary>
    Private Sub SelecionarAtendente(ByVal id As Integer)
        ' Takes the first attendant with the code. If there is none, the box is cleared and
        ' refocused, so mAtendente keeps any earlier value.
        Dim vendedores As List(Of Vendedor) = listaAtendentes.Where(Function(f) f.ID = id).ToList()

        If vendedores.Count = 0 Then
            MessageBox.Show("Não existe usuário cadastrado com o código informado, favor selecionar um código válido.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtAtendente.Text = String.Empty
            txtAtendente.Focus()
        Else
            lbAtendenteNome.Text = vendedores.Item(0).Nome
            mAtendente = vendedores.Item(0)
            vendedores = Nothing
        End If
    End Sub

    Private Sub txtAtendente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAtendente.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If IsNumeric(txtAtendente.Text) Then
                ' The text is converted to the Integer parameter implicitly; IsNumeric keeps empty
                ' or non-numeric text out.
                SelecionarAtendente(txtAtendente.Text)
            End If
        End If
        ' Lets through only backspace (8) and the digits 0-9 (48-57). Enter is also swallowed
        ' after the lookup above.
        If ((Asc(e.KeyChar) <> 8) AndAlso ((Asc(e.KeyChar) < 48) Or (Asc(e.KeyChar) > 57))) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Text that is not numeric shows a warning and returns focus, and an unknown code does the
    ''' same inside SelecionarAtendente, so leaving is answered with a message until a known code is
    ''' given.
    ''' </summary>
    Private Sub txtAtendente_Leave(sender As Object, e As EventArgs) Handles txtAtendente.Leave
        If IsNumeric(txtAtendente.Text) Then
            SelecionarAtendente(txtAtendente.Text)
        Else
            MessageBox.Show("Selecione o atendente", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtAtendente.Focus()
        End If

    End Sub

#End Region

#Region "Cliente e identificador de chamadas"

    ''' <summary>The client of the phone (DDD and number): its main phone, else one of its contacts.</summary>
    Private Shared Function BuscarClientePorFone(fone As String) As Cliente
        ' Tries the client's main Fone first. Otherwise it splits DDD and number: for example
        ' "11987654321" searches ClienteFone with DDD "11" and Fone "987654321", then loads that
        ' client by CodigoCliente. It touches no controls, so it can run on the worker thread.
        Dim cliente = DataManager.Util.ControleFactory(Of Cliente).GetLocal.BuscarByField("Fone", fone).FirstOrDefault()
        If cliente Is Nothing AndAlso fone.Length > 2 Then
            Dim contato = DataManager.Util.ControleFactory(Of ClienteFone).GetLocal.BuscarAlternativo("DDD = @ddd AND Fone = @fone",
                New Dictionary(Of String, Object) From {{"@ddd", fone.Substring(0, 2)}, {"@fone", fone.Substring(2)}}).FirstOrDefault()
            If contato IsNot Nothing Then cliente = DataManager.Util.ControleFactory(Of Cliente).GetLocal.BuscarById(contato.CodigoCliente)
        End If
        Return cliente
    End Function

    ''' <summary>Looks the phone's client up in the background (BgWorkerTelefoneChamado).</summary>
    Private Sub PesquisarTelefone()
        ' Keeps digits only and drops leading zeros; for example "(011) 98765-4321" becomes
        ' "11987654321". An empty result or a search already running is ignored, so a second Enter
        ' while searching does nothing.
        Dim fone = txtTelefone.Text.GetApenasNumeros().TrimStart("0"c)
        If fone = String.Empty OrElse BgWorkerTelefoneChamado.IsBusy Then Return
        BgWorkerTelefoneChamado.RunWorkerAsync(fone)
    End Sub

    Private Sub BgWorkerTelefoneChamado_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles BgWorkerTelefoneChamado.DoWork
        Dim fone = CStr(e.Argument)
        Dim cliente = BuscarClientePorFone(fone)
        Dim ultimo As Pedido = Nothing
        Dim itens As New List(Of PedidoItem)
        If cliente IsNot Nothing Then
            ' The last delivery order is the one with the highest ID among the client's orders
            ' with TeleEntrega set; only its non-cancelled items are kept.
            ultimo = GetControlePedido.BuscarAlternativo("ClienteID = @cliente AND TeleEntrega = @tele",
                New Dictionary(Of String, Object) From {{"@cliente", cliente.ID}, {"@tele", True}}).OrderByDescending(Function(p) p.ID).FirstOrDefault()
            If ultimo IsNot Nothing Then itens = GetControlePedidoItem.BuscarByField("PedidoID", ultimo.ID).Where(Function(i) Not i.Cancelado).ToList()
        End If
        ' Invoke waits for PreencherCliente to finish on the UI thread, so the worker stays busy
        ' until the screen is filled and no new search can start meanwhile.
        Me.Invoke(New MethodInvoker(Sub() PreencherCliente(fone, cliente, ultimo, itens)))
    End Sub

    ''' <summary>
    ''' Replaces the client and the last order even when nothing was found, so an unknown number
    ''' also clears what the reprint buttons would use.
    ''' </summary>
    Private Sub PreencherCliente(fone As String, cliente As Cliente, ultimo As Pedido, itens As List(Of PedidoItem))
        mCliente = cliente
        mUltimoPedido = ultimo
        mUltimoItens = itens
        dgUltimoPedido.Rows.Clear()
        ' Not found: the phone stays as typed, and the name, address and reference are cleared so
        ' the client can be entered by hand starting from the name box.
        If cliente Is Nothing Then
            txtCliente.Text = String.Empty
            txtEndenrecoEntrega.Text = String.Empty
            txtPontoReferencia.Text = String.Empty
            txtCliente.Select()
            Return
        End If
        ' Found: the box is replaced by the normalised digits, which txtTelefone_KeyUp later
        ' compares with mCliente.Fone.
        txtTelefone.Text = fone
        txtCliente.Text = cliente.NomeFantasia
        ' Joins only the non-blank parts; for example a missing number gives "Rua X, Centro"
        ' instead of "Rua X, , Centro".
        txtEndenrecoEntrega.Text = String.Join(", ", {cliente.Endereco, cliente.EnderecoNumero, cliente.Bairro}.Where(Function(p) Not String.IsNullOrWhiteSpace(p)))
        txtPontoReferencia.Text = cliente.PontoReferencia
        ' The fee of the client's neighbourhood, as Alt+B would pick it.
        Dim bairroCliente = DataManager.Util.ControleFactory(Of Bairro).GetLocal.BuscarByField(Bairro.Campos.Bairro, cliente.Bairro).FirstOrDefault()
        ' The fee is applied only when neither free delivery nor pickup is checked; an unknown
        ' neighbourhood leaves the current fee as it is.
        If bairroCliente IsNot Nothing AndAlso Not chTaxadeEntrega.Checked AndAlso Not chClienteVemRetirar.Checked Then txtTaxadeEntrega.Text = bairroCliente.TaxaEntrega.ToString("N2")
        For Each item In itens
            ' Cell values are positional: goods ID, description and quantity, which the repeat
            ' button reads back.
            dgUltimoPedido.Rows.Add(item.MercadoriaID, item.DescricaoItem, item.Quantidade)
        Next
        AtualizarTotais()
        txtMercadoria.Select()
    End Sub

    Private Sub txtTelefone_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTelefone.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            PesquisarTelefone()
        End If
    End Sub

    ''' <summary>
    ''' Any key released while the digits differ from mCliente.Fone forgets the client and the last
    ''' order. A client found through a contact phone has a different Fone, so the next key released
    ''' here clears it as well.
    ''' </summary>
    Private Sub txtTelefone_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTelefone.KeyUp
        ' A new number forgets the client found for the old one.
        If mCliente IsNot Nothing AndAlso txtTelefone.Text.GetApenasNumeros() <> mCliente.Fone Then
            mCliente = Nothing
            mUltimoPedido = Nothing
            dgUltimoPedido.Rows.Clear()
        End If
    End Sub

    Private Sub txtTelefone_Leave(sender As Object, e As EventArgs) Handles txtTelefone.Leave
        ' Searches only while no client is set, so leaving after a successful lookup does not
        ' query again.
        If mCliente Is Nothing Then PesquisarTelefone()
    End Sub

    Private Sub txtCliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCliente.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            txtEndenrecoEntrega.Select()
        End If
    End Sub

    Private Sub txtCliente_Leave(sender As Object, e As EventArgs) Handles txtCliente.Leave
        txtCliente.Text = txtCliente.Text.Trim().ToUpper()
    End Sub

    ''' <summary>
    ''' Edits the found client. Otherwise it opens a new registration with the DDD and number split
    ''' from the phone, for example "11987654321" gives "11" and "987654321"; two digits or fewer go
    ''' whole as the number with an empty DDD.
    ''' </summary>
    Private Sub btnClienteEditar_Click(sender As Object, e As EventArgs) Handles btnClienteEditar.Click
        Dim fone = txtTelefone.Text.GetApenasNumeros()
        Using frm = If(mCliente IsNot Nothing, New frmClienteCadastro(mCliente, False),
                       New frmClienteCadastro(If(fone.Length > 2, fone.Substring(0, 2), ""), If(fone.Length > 2, fone.Substring(2), fone), "", txtCliente.Text, frmClienteCadastro.TipoCadastro.NORMAL))
            If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.GetClienteSelecionado IsNot Nothing Then
                txtTelefone.Text = frm.GetClienteSelecionado.Fone
                ' Clearing the client before searching again reloads the saved data onto the
                ' screen.
                mCliente = Nothing
                PesquisarTelefone()
            End If
        End Using
    End Sub

    Private Sub objBina_LigacaoRecebida(ligacao As Dictionary(Of String, String)) Handles objBina.LigacaoRecebida
        ' The configured return type names the key to read; "telefoneCompleto" is the fallback.
        ' Leading zeros are removed to match what PesquisarTelefone searches.
        Dim chave = MireriaConfig.Modulos_IdentificadorChamadas_TipoRetono.ToString()
        Dim numero = If(ligacao.ContainsKey(chave), ligacao(chave), ligacao("telefoneCompleto")).TrimStart("0"c)
        ' The device's thread: the grid and the balloon belong to the form's.
        Me.BeginInvoke(New MethodInvoker(Sub()
                                             dgLigacoesRecebidas.Rows.Insert(0, numero)
                                             txtFoneIdentificador.Text = numero
                                             ligacaoRecebidaNotify.BalloonTipTitle = "Ligação recebida"
                                             ligacaoRecebidaNotify.BalloonTipText = numero
                                             ligacaoRecebidaNotify.ShowBalloonTip(5000)
                                         End Sub))
    End Sub

    Private Sub objBina_StatusRetorno(retorno As Dictionary(Of String, String)) Handles objBina.StatusRetorno
        ' Shows the device's "descricao" text as a message on the UI thread.
        Me.BeginInvoke(New MethodInvoker(Sub() MessageBox.Show(retorno("descricao"), "Identificador de chamadas", MessageBoxButtons.OK, MessageBoxIcon.Information)))
    End Sub

    Private Sub objBina_LogBufferIdetificadorChamadas(buffer As String) Handles objBina.LogBufferIdetificadorChamadas
        ' BeginInvoke needs the window handle, so buffer lines that arrive while no handle exists
        ' are dropped.
        If Not IsHandleCreated Then Return
        Me.BeginInvoke(New MethodInvoker(Sub() txtBinaLOG.AppendText(buffer & Environment.NewLine)))
    End Sub

    Private Sub AtenderLigacao(numero As String)
        If String.IsNullOrEmpty(numero) Then Return
        txtTelefone.Text = numero
        ' Clearing the client forces a new lookup even when the number equals the one already
        ' shown.
        mCliente = Nothing
        PesquisarTelefone()
    End Sub

    Private Sub dgLigacoesRecebidas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgLigacoesRecebidas.CellClick
        ' A click on the header row gives index -1 and is ignored.
        If e.RowIndex < 0 Then Return
        AtenderLigacao(CStr(dgLigacoesRecebidas.Rows(e.RowIndex).Cells(telefone.Index).Value))
    End Sub

    Private Sub ligacaoRecebidaNotify_Click(sender As Object, e As EventArgs) Handles ligacaoRecebidaNotify.Click
        Me.Activate()
        ' Uses txtFoneIdentificador, so the balloon always answers the most recent call.
        AtenderLigacao(txtFoneIdentificador.Text)
    End Sub

    Private Sub btnLigar_Click(sender As Object, e As EventArgs) Handles btnLigar.Click
        If objBina Is Nothing Then
            MessageBox.Show("O identificador de chamadas não está habilitado.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' Dials the phone box's digits only, without removing leading zeros.
        objBina.Discar(txtTelefone.Text.GetApenasNumeros())
    End Sub

#End Region

#Region "Itens"

    ''' <summary>
    ''' Tables A, B and C use their own prices; Normal and any other value use PrecoVenda.
    ''' </summary>
    Private Function PrecoDaTabela(mercadoria As Mercadoria) As Decimal
        Select Case mTabelaPreco
            Case Global.Mireria.Configuracao.Modelos.Tipos.Preco.A : Return mercadoria.PrecoA
            Case Global.Mireria.Configuracao.Modelos.Tipos.Preco.B : Return mercadoria.PrecoB
            Case Global.Mireria.Configuracao.Modelos.Tipos.Preco.C : Return mercadoria.PrecoC
            Case Else : Return mercadoria.PrecoVenda
        End Select
    End Function

    Private Function BuscarMercadoria(codigo As String) As Mercadoria
        codigo = codigo.Trim()
        If codigo = String.Empty Then Return Nothing
        ' Numbers under 10 digits are tried as an ID first, which keeps CInt within Integer range.
        ' For example "123" looks up ID 123 and then barcode "123", while a 13-digit barcode goes
        ' straight to the barcode search.
        If IsNumeric(codigo) AndAlso codigo.Length < 10 Then
            Dim porId = GetControleMercadoriaRemoto.BuscarById(CInt(codigo))
            If porId IsNot Nothing Then Return porId
        End If
        Return GetControleMercadoriaRemoto.BuscarByField("CodigoBarra", codigo).FirstOrDefault()
    End Function

    Private Sub txtMercadoria_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMercadoria.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' Enter on an empty goods box ends item entry and moves to payment.
            If txtMercadoria.Text.Trim() = String.Empty Then
                cbTipoPagamento.Select()
            ElseIf SelecionarMercadoria() Then
                txtQuantidade.Select()
            End If
        End If
    End Sub

    Private Sub txtMercadoria_Leave(sender As Object, e As EventArgs) Handles txtMercadoria.Leave
        ' Looks up again only when the text is not the current goods' ID. A barcode never equals
        ' an ID, so leaving after a barcode repeats the lookup.
        If txtMercadoria.Text.Trim() <> String.Empty AndAlso (mMercadoria Is Nothing OrElse CStr(mMercadoria.ID) <> txtMercadoria.Text.Trim()) Then SelecionarMercadoria()
    End Sub

    Private Function SelecionarMercadoria() As Boolean
        mMercadoria = BuscarMercadoria(txtMercadoria.Text)
        ' On failure mMercadoria becomes Nothing, so Enter on the quantity box will try the lookup
        ' again.
        If mMercadoria Is Nothing Then
            MessageBox.Show("Produto não encontrado.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            lbValorItem.Text = "0,00"
            txtMercadoria.SelectAll()
            Return False
        End If
        lbValorItem.Text = PrecoDaTabela(mMercadoria).ToString("N2")
        ToolTip1.SetToolTip(txtMercadoria, mMercadoria.Descricao)
        Return True
    End Function

    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidade.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ' Goods not yet selected are looked up now; if the lookup fails, nothing is added.
            If mMercadoria Is Nothing AndAlso Not SelecionarMercadoria() Then Return
            Dim quantidade As Decimal
            ' The quantity must parse as a Decimal greater than 0; a comma is the only separator
            ' the key filter lets through.
            If Not Decimal.TryParse(txtQuantidade.Text, quantidade) OrElse quantidade <= 0 Then
                MessageBox.Show("Quantidade inválida.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            AdicionarItem(mMercadoria, quantidade, txtObservacao.Text.Trim())
            ' Resets the entry boxes to their defaults: quantity 1, price label zero and no goods
            ' selected.
            mMercadoria = Nothing
            txtMercadoria.Text = String.Empty
            txtObservacao.Text = String.Empty
            txtQuantidade.Text = "1"
            lbValorItem.Text = "0,00"
            txtMercadoria.Select()
        ElseIf Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ChrW(Keys.Back) AndAlso e.KeyChar <> ","c Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtQuantidade_Leave(sender As Object, e As EventArgs) Handles txtQuantidade.Leave
        Dim quantidade As Decimal
        ' Anything that does not parse, or is 0 or less, becomes 1.
        If Not Decimal.TryParse(txtQuantidade.Text, quantidade) OrElse quantidade <= 0 Then txtQuantidade.Text = "1"
    End Sub

    Private Sub AdicionarItem(mercadoria As Mercadoria, quantidade As Decimal, observacao As String)
        ' Uses the table selected now; each item keeps its own price even if the table changes
        ' later.
        Dim preco = PrecoDaTabela(mercadoria)
        ' SubTotal is rounded to two places; for example price 12,50 times 1,5 gives 18,75. Indice
        ' is Count + 1, counting cancelled lines too, so line numbers never repeat.
        Dim item As New PedidoItem With {.MercadoriaID = mercadoria.ID, .DescricaoItem = mercadoria.Descricao, .Quantidade = quantidade,
            .Preco = preco, .PrecoBruto = preco, .SubTotal = Math.Round(preco * quantidade, 2), .ObservacaoItem = observacao, .Observacao = observacao,
            .guid_item = Guid.NewGuid().ToString(), .DataHoraDigitacao = Now, .TipoPrecoItem = cbTabelaPreco.Text, .Indice = mItens.Count + 1,
            .AtendenteItemID = If(mAtendente Is Nothing, 0, mAtendente.ID), .AtendenteItemNome = If(mAtendente Is Nothing, Nothing, mAtendente.Nome), .Mercadoria = mercadoria}
        mItens.Add(item)
        ' Values are positional and must follow the grid's column order; the guid links the row
        ' back to this PedidoItem.
        dgMercadorias.Rows.Add(item.Indice, mercadoria.ID, item.DescricaoItem, quantidade, preco.ToString("N2"), item.SubTotal.ToString("N2"), False, Nothing, item.guid_item, observacao)
        AtualizarTotais()
    End Sub

    Private Sub btnCancelarItem_Click(sender As Object, e As EventArgs) Handles btnCancelarItem.Click
        If dgMercadorias.CurrentRow Is Nothing Then Return
        Dim guid = CStr(dgMercadorias.CurrentRow.Cells(GUIDItem.Index).Value)
        Dim item = mItens.FirstOrDefault(Function(i) i.guid_item = guid)
        If item Is Nothing OrElse item.Cancelado Then Return
        ' The item is only flagged, so it stays in mItens and is still inserted when the order is
        ' finished; totals and reprints skip it.
        item.Cancelado = True
        dgMercadorias.CurrentRow.Cells(Cancelado.Index).Value = True
        dgMercadorias.CurrentRow.DefaultCellStyle.ForeColor = Color.Red
        AtualizarTotais()
    End Sub

    ''' <summary>F11: the chosen item's accompaniments and note, as the counter sale asks them (frmSelecionarAcomp).</summary>
    Private Sub AcompanhamentosItem()
        If dgMercadorias.CurrentRow Is Nothing Then Return
        Dim guid = CStr(dgMercadorias.CurrentRow.Cells(GUIDItem.Index).Value)
        Dim item = mItens.FirstOrDefault(Function(i) i.guid_item = guid)
        ' Cancelled items, or a row without a matching guid, are left alone.
        If item Is Nothing OrElse item.Cancelado Then Return
        Using frm As New frmSelecionarAcomp(item.Mercadoria)
            frm.Observacao = item.ObservacaoItem
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
            item.Acompanhamentos = frm.ListaAcomp
            item.ObservacaoItem = frm.Observacao
            item.Observacao = frm.Observacao
        End Using
        ' Shows the accompaniment descriptions followed by the note, with blanks dropped, for
        ' example "Bacon, Cheddar, sem cebola". The item's SubTotal is not changed here.
        dgMercadorias.CurrentRow.Cells(observacao.Index).Value = String.Join(", ", item.Acompanhamentos.Select(Function(a) a.Descricao).Concat({item.ObservacaoItem}).Where(Function(t) Not String.IsNullOrWhiteSpace(t)))
    End Sub

    Private Sub btnConsultaPreco_Click(sender As Object, e As EventArgs) Handles btnConsultaPreco.Click
        Using frm As New frmPesquisa()
            ' Only a non-empty ID returned by the search goes through SelecionarMercadoria, with
            ' its usual messages.
            If frm.ShowDialog(Me) = DialogResult.OK AndAlso Not String.IsNullOrEmpty(frm.IDMercadoriaSelecionada) Then
                txtMercadoria.Text = frm.IDMercadoriaSelecionada
                If SelecionarMercadoria() Then txtQuantidade.Select()
            End If
        End Using
    End Sub

    Private Sub btnRepetirUltimoPedido_Click(sender As Object, e As EventArgs) Handles btnRepetirUltimoPedido.Click
        For Each linha As DataGridViewRow In dgUltimoPedido.Rows
            ' Each goods item is read again by ID, so the current table's price applies, not the
            ' old one. Goods no longer found are skipped, and notes are not copied.
            Dim mercadoria = GetControleMercadoriaRemoto.BuscarById(CInt(linha.Cells(codMercadoria.Index).Value))
            If mercadoria IsNot Nothing Then AdicionarItem(mercadoria, CDec(linha.Cells(qtde.Index).Value), String.Empty)
        Next
    End Sub

    Private Function TaxaEntrega() As Decimal
        Dim taxa As Decimal
        ' Zero while free delivery or pickup is checked, or when the text does not parse; for
        ' example "7,50" gives 7,50 otherwise.
        If chTaxadeEntrega.Checked OrElse chClienteVemRetirar.Checked OrElse Not Decimal.TryParse(txtTaxadeEntrega.Text, taxa) Then Return 0
        Return taxa
    End Function

    Private Function SubTotal() As Decimal
        ' Cancelled items are excluded, so cancelling a line lowers the totals at once.
        Return mItens.Where(Function(i) Not i.Cancelado).Sum(Function(i) i.SubTotal)
    End Function

    Private Sub AtualizarTotais()
        ' For example items of 18,75 and 10,00 (plus a cancelled 5,00) with a fee of 7,50 show a
        ' subtotal of 28,75 and 36,25 to pay.
        lbSubTotal.Text = "Sub Total:  " & SubTotal().ToString("N2")
        lbTotalaPagar.Text = "Total a pagar " & (SubTotal() + TaxaEntrega()).ToString("N2")
    End Sub

    Private Sub txtTaxadeEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTaxadeEntrega.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ' Enter recalculates the totals before returning to the goods box.
            AtualizarTotais()
            txtMercadoria.Select()
        ElseIf Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ChrW(Keys.Back) AndAlso e.KeyChar <> ","c Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtTaxadeEntrega_Leave(sender As Object, e As EventArgs) Handles txtTaxadeEntrega.Leave
        Dim taxa As Decimal
        ' Text that does not parse leaves taxa at 0, so the box shows 0 in two-decimal form.
        Decimal.TryParse(txtTaxadeEntrega.Text, taxa)
        txtTaxadeEntrega.Text = taxa.ToString("N2")
        AtualizarTotais()
    End Sub

    Private Sub chTaxadeEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles chTaxadeEntrega.CheckedChanged
        ' The fee box is editable only when neither free delivery nor pickup is checked; both
        ' checkboxes set it with the same rule.
        txtTaxadeEntrega.Enabled = Not chTaxadeEntrega.Checked AndAlso Not chClienteVemRetirar.Checked
        AtualizarTotais()
    End Sub

    Private Sub chClienteVemRetirar_CheckedChanged(sender As Object, e As EventArgs) Handles chClienteVemRetirar.CheckedChanged
        ' Picked up at the store: no address, no deliverer and no fee.
        txtTaxadeEntrega.Enabled = Not chTaxadeEntrega.Checked AndAlso Not chClienteVemRetirar.Checked
        txtEndenrecoEntrega.Enabled = Not chClienteVemRetirar.Checked
        cbEntregador.Enabled = Not chClienteVemRetirar.Checked
        AtualizarTotais()
    End Sub

#End Region

#Region "Fechamento"

    Private Sub cbTipoPagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles cbTipoPagamento.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' Choice "1" (cash) goes to the amount paid; anything else goes straight to the
            ' deliverer.
            If cbTipoPagamento.Text = "1" Then txtFechamentoValorPago.Select() Else cbEntregador.Select()
        End If
    End Sub

    Private Sub cbTipoPagamento_Leave(sender As Object, e As EventArgs) Handles cbTipoPagamento.Leave
        ' 1 - Dinheiro, 2 - Cartão: only cash asks what the change is for.
        If cbTipoPagamento.Text <> "1" AndAlso cbTipoPagamento.Text <> "2" Then cbTipoPagamento.Text = "1"
        txtFechamentoValorPago.Enabled = cbTipoPagamento.Text = "1"
        If Not txtFechamentoValorPago.Enabled Then txtFechamentoValorPago.Text = String.Empty
    End Sub

    Private Sub txtFechamentoValorPago_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFechamentoValorPago.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            cbEntregador.Select()
        End If
    End Sub

    Private Sub txtFechamentoValorPago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFechamentoValorPago.KeyPress
        ' Allows only digits, backspace and a comma.
        If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ChrW(Keys.Back) AndAlso e.KeyChar <> ","c Then e.Handled = True
    End Sub

    Private Sub txtFechamentoValorPago_Leave(sender As Object, e As EventArgs) Handles txtFechamentoValorPago.Leave
        Dim valor As Decimal
        If txtFechamentoValorPago.Text.Trim() = String.Empty Then Return
        ' The amount must cover the total at this moment; for example with a total of 36,25, 50
        ' becomes "50,00" and 30 is cleared. Items or fees changed later are not checked again.
        If Not Decimal.TryParse(txtFechamentoValorPago.Text, valor) OrElse valor < SubTotal() + TaxaEntrega() Then
            MessageBox.Show("O troco deve ser para um valor maior ou igual ao total do pedido.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtFechamentoValorPago.Text = String.Empty
        Else
            txtFechamentoValorPago.Text = valor.ToString("N2")
        End If
    End Sub

    Private Sub btnFinalizarPedido_Click(sender As Object, e As EventArgs) Handles btnFinalizarPedido.Click
        Dim aviso As String = Nothing
        ' Only the first failing check is reported. The client name is enough, so a client not
        ' found by phone can still be saved.
        If mAtendente Is Nothing Then
            aviso = "Informe o atendente."
        ElseIf txtCliente.Text.Trim() = String.Empty Then
            aviso = "Informe o cliente."
        ElseIf Not chClienteVemRetirar.Checked AndAlso txtEndenrecoEntrega.Text.Trim() = String.Empty Then
            aviso = "Informe o endereço de entrega."
        ElseIf Not mItens.Any(Function(i) Not i.Cancelado) Then
            aviso = "Lance ao menos um item."
        End If
        If aviso IsNot Nothing Then
            MessageBox.Show(aviso, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' frmBarDeliveryConfirmar confirms the deliverer (the one chosen here comes preselected).
        Dim entregador = 0
        ' Pickup orders skip the confirmation and keep deliverer 0; cancelling the confirmation
        ' aborts the save.
        If Not chClienteVemRetirar.Checked Then
            ' A missing selection is passed as 0 to the confirmation form.
            Using frm As New frmBarDeliveryConfirmar(If(cbEntregador.SelectedValue Is Nothing, 0, CInt(cbEntregador.SelectedValue)))
                If frm.ShowDialog(Me) <> DialogResult.OK Then Return
                entregador = CInt(frm.GetAtendente())
            End Using
        End If

        Dim total = SubTotal() + TaxaEntrega()
        Dim pago As Decimal
        ' An empty amount leaves pago at 0, and the change then comes out as 0.
        Decimal.TryParse(txtFechamentoValorPago.Text, pago)
        ' Change is the amount paid minus the total when it is higher, for example 50 - 36,25 =
        ' 13,75. Mensagem joins the address, reference and phone with " - ". A deliverer of 0
        ' later prints as pickup.
        Dim pedido As New Pedido With {.ClienteID = If(mCliente Is Nothing, 0, mCliente.ID), .VendedorID = mAtendente.ID, .EntregadorCodigo = entregador,
            .DataVenda = Today, .HoraVenda = Now, .DataFatura = Today, .TipoPrecoVenda = cbTabelaPreco.Text, .TeleEntrega = True,
            .BarNomeCliente = txtCliente.Text.Trim(), .CNPJ_CPF = If(mCliente Is Nothing, Nothing, mCliente.CNPJ),
            .Mensagem = String.Join(" - ", {txtEndenrecoEntrega.Text.Trim(), txtPontoReferencia.Text.Trim(), txtTelefone.Text.Trim()}.Where(Function(p) p <> String.Empty)),
            .Acrescimo = TaxaEntrega(), .ValorProd = SubTotal(), .ValorTotal = total, .Troco = If(pago > total, pago - total, 0),
            .LancamentoUsuario = mAtendente.Nome, .LancamentoDataHora = Now,
            .Observacao = If(cbTipoPagamento.Text = "2", "2 - Cartão", "1 - Dinheiro")}
        ' The order is inserted first so its new ID can be set on every item before the items are
        ' inserted.
        pedido.ID = GetControlePedido.Inserir(pedido)
        For Each item In mItens
            item.PedidoID = pedido.ID
            GetControlePedidoItem.Inserir(item)
        Next
        mUltimoPedido = pedido
        ' A copy, because LimparPedido clears mItens; without it the reprints would find an empty
        ' list.
        mUltimoItens = mItens.ToList()
        LimparPedido()
    End Sub

    ''' <summary>
    ''' Keeps the attendant and the price table for the next order. Unchecking the two boxes raises
    ''' their CheckedChanged handlers, which enable the fee, address and deliverer boxes again.
    ''' </summary>
    Private Sub LimparPedido()
        mItens.Clear()
        dgMercadorias.Rows.Clear()
        ' Only the grid is cleared; mUltimoPedido stays set, so the reprint buttons still work
        ' after a save.
        dgUltimoPedido.Rows.Clear()
        mCliente = Nothing
        mMercadoria = Nothing
        For Each caixa In {txtTelefone, txtCliente, txtEndenrecoEntrega, txtPontoReferencia, txtMercadoria, txtObservacao, txtFechamentoValorPago}
            caixa.Text = String.Empty
        Next
        txtQuantidade.Text = "1"
        txtTaxadeEntrega.Text = "0,00"
        chTaxadeEntrega.Checked = False
        chClienteVemRetirar.Checked = False
        cbTipoPagamento.Text = "1"
        If cbEntregador.Items.Count > 0 Then cbEntregador.SelectedIndex = 0
        AtualizarTotais()
        txtTelefone.Select()
    End Sub

    ''' <summary>Reprint of the last order's (the one just saved, or the client's last one) slips to the bar/kitchen sectors.</summary>
    Private Sub btnViaBarCozinha_Click(sender As Object, e As EventArgs) Handles btnViaBarCozinha.Click
        If mUltimoPedido Is Nothing Then Return
        ' Maps each non-cancelled item to a MesaItem, with the order ID in IDMesa and no
        ' accompaniments given as an empty list, for the sector printing.
        Dim itens = mUltimoItens.Where(Function(i) Not i.Cancelado).Select(Function(i) New MesaItem With {.IDMesa = mUltimoPedido.ID, .CodigoMercadoria = i.MercadoriaID,
            .Descricao = i.DescricaoItem, .QuantidadeVendida = CDbl(i.Quantidade), .Observacao = i.ObservacaoItem, .AtendenteItemNome = i.AtendenteItemNome,
            .BarClienteNome = mUltimoPedido.BarNomeCliente, .Acompanhamentos = If(i.Acompanhamentos, New List(Of MesaItemAcomp))}).ToList()
        Bar.Impressoes.GerenciadorSetoresImpressao.ImprimirSetores(itens, True, "Reimpressão Delivery")
    End Sub

    ''' <summary>Reprint of the last order's delivery via (Impressao.ComprovanteDelivery).</summary>
    Private Sub btnViaDelivery_Click(sender As Object, e As EventArgs) Handles btnViaDelivery.Click
        If mUltimoPedido Is Nothing Then Return
        Try
            ' A print failure is logged and shown, without closing the form.
            Call New Impressao.ComprovanteDelivery().Imprimir(ViaDelivery(mUltimoPedido, mUltimoItens))
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The order as the delivery via prints it: the client's address, number, reference,
    ''' neighbourhood and city as the screen shows them, picked up when no deliverer took it, the
    ''' payment and change.
    ''' </summary>
    Private Shared Function ViaDelivery(pedido As Pedido, itens As List(Of PedidoItem)) As Global.Mireria.DataManager.Modelo.Delivery
        ' The client is reloaded by ClienteID at print time, so the address comes from its current
        ' record and not from Mensagem; ClienteID 0 gives an empty Cliente and blank address
        ' fields.
        Dim cliente = If(pedido.ClienteID > 0, DataManager.Util.ControleFactory(Of Cliente).GetLocal.BuscarById(pedido.ClienteID), New Cliente)
        ' TrocoPara is the total plus the change, for example 36,25 + 13,75 = 50,00, and 0 when
        ' there is no change.
        Return New Global.Mireria.DataManager.Modelo.Delivery With {.ID = pedido.ID, .DataHora = pedido.HoraVenda, .ClienteNome = pedido.BarNomeCliente, .ClienteTelefone = cliente.Fone,
            .EntregaTipoChoice = If(pedido.EntregadorCodigo = 0, Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA, Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.DELIVERY),
            .EntregaEndereco = cliente.Endereco, .EntregaNumero = cliente.EnderecoNumero, .EntregaPontoReferencia = cliente.PontoReferencia, .EntregaBairro = cliente.Bairro, .EntregaCidade = cliente.Cidade, .EntregaUf = cliente.UF,
            .Subtotal = CDbl(pedido.ValorProd), .EntregaTaxa = CDbl(pedido.Acrescimo), .Total = CDbl(pedido.ValorTotal), .AtendenteNome = pedido.LancamentoUsuario,
            .Itens = itens.Where(Function(i) Not i.Cancelado).Select(Function(i) New DeliveryItem With {.Quantidade = CDbl(i.Quantidade), .Descricao = i.DescricaoItem, .Total = CDbl(i.SubTotal),
                .Observacoes = i.ObservacaoItem, .SubItens = If(i.Acompanhamentos, New List(Of MesaItemAcomp)).Select(Function(a) New DeliverySubItem With {.Quantidade = CDbl(a.Quantidade), .Descricao = a.Descricao}).ToList()}).ToList(),
            .Pagamentos = New List(Of DeliveryPagamento) From {New DeliveryPagamento With {.Descricao = pedido.Observacao, .Valor = CDbl(pedido.ValorTotal),
                .TrocoPara = If(pedido.Troco > 0, CDbl(pedido.ValorTotal + pedido.Troco), 0), .Troco = CDbl(pedido.Troco)}}}
    End Function

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Asks whenever mItens has any line, cancelled ones included, unlike closing, which asks
        ' only when a line is still active.
        If confirmarCancelamento AndAlso mItens.Any() AndAlso
            MessageBox.Show("Cancelar o pedido em lançamento?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return
        LimparPedido()
    End Sub

#End Region

End Class

' Backs the bar order-entry form with data-access controllers, focus recovery after printing, an
' autocomplete source and a check on the comanda number. Each Get method builds its controller on
' first use and caches it in a field. Table data uses the bar database, merchandise, seller,
' client and observation data use Retaguarda, and the two Remoto getters use Cloud. The
' constructor subscribes to the shared print-finished event and FormClosing unsubscribes, so the
' two stay paired. Losing activation arms Timer1, whose tick pulls the window back to the front
' only while LiberarFoco is False.
Imports System.ComponentModel
Imports CalraRio.DataManager.Modelo
Imports CalraRio.Mireria.Controles
Imports Mireria
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.DTO
Imports Mireria.DataManager.DTO.Elgin
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Modelo.Enuns
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.NFCeImpressora
Imports CalraRio.Mireria.Perifericos.Perifericos
Imports CalraRio.Mireria.Presentation.Restaurante.RestauranteManipularItens
Imports CalraRio.Mireria.TEF.ExtensoesFunctions
Imports CalraRio.Mireria.TEF.ExtensoesModel
Imports CalraRio.Mireria.TEF.ViewModels
Imports CalraRio.Mireria.Util
Imports Sentry
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports Mireria.DataManager.Modelo.Elgin
Partial Public Class frmBarLancamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to these controls' events.
    ''' </summary>
    Friend WithEvents txtPesquisarMercadoria As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnLogout As Button
    Friend WithEvents lbQuantidade As Label
    Friend WithEvents lbValorItem As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lbTara As Label
    Friend WithEvents btnFinalizarPedido As Button
    Friend WithEvents lbDescontoTara As Label
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnConsultaPreco As Button
    Friend WithEvents lbItensAtual As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtMercadoria As TextBox
    Friend WithEvents txtObservacao As TextBox
    Friend WithEvents txtQuantidade As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents dgMercadorias As DataGridView
    Friend WithEvents id As DataGridViewTextBoxColumn
    Friend WithEvents Cod As DataGridViewTextBoxColumn
    Friend WithEvents Descricao As DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As DataGridViewTextBoxColumn
    Friend WithEvents Preco As DataGridViewTextBoxColumn
    Friend WithEvents ValorTotal As DataGridViewTextBoxColumn
    Friend WithEvents observacao As DataGridViewTextBoxColumn
    Friend WithEvents Cancelado As DataGridViewImageColumn
    Friend WithEvents GUIDItem As DataGridViewTextBoxColumn
    Friend WithEvents btnAdd As DataGridViewImageColumn
    Friend WithEvents tblInbfoProduto As TableLayoutPanel
    Friend WithEvents lblTara As Label
    Friend WithEvents txtTara As TextBox

    Private confirmarCancelamento As Boolean = True
    Private cancelarOnLeavetxtID As Boolean = False 'Desativa o cancelar ao sair do txtID (Estou Usando para cancelar o pedido depois de escolher o destino)
    Private mBloqueado As Boolean = False
    ''' <summary>
    ''' Controller caches, each Nothing until its matching Get method fills it on first call; after
    ''' that the same instance is reused for the form's lifetime.
    ''' </summary>
    Private mControleMesaConfig As ControleMesaConfig
    Private mControleMesaItem As ControleMesaItem
    Private mControleMesa As DataManager.Controle.ControleMesa
    Private mControleMercadoriaLoja As ControleMercadoriaLoja
    Private mControleMercadoriaLojaRemoto As ControleMercadoriaLoja
    Private mControleMercadoriaRemoto As ControleMercadoria
    Private mControleMesaItemAcomp As ControleMesaItemAcomp
    Private mControleVendedor As ControleVendedor
    Private mControleMercadoria As ControleMercadoria
    Private mControleCliente As ControleCliente
    Private mControleRestauranteObservacao As ControleRestauranteObservacao

    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so it can be enumerated before any observations
    ''' are loaded.
    ''' </summary>
    Private mListaObservacoesPadrao As New List(Of RestauranteObservacao)

    Private formApoioAtivo As Boolean = True
    ''' <summary>
    ''' Starts True, so Timer1_Tick takes no action until this flag is cleared.
    ''' </summary>
    Private LiberarFoco As Boolean = True
    Private bloquearValidacaoAtendente As Boolean = False

    ''' <summary>
    ''' Win32 calls used by Timer1_Tick to bring this form's window back to the front.
    ''' </summary>
    Friend Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Friend Declare Function ShowWindow Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean

    ''' <summary>
    ''' ImpresaoFinalizada is a Shared event, so without this RemoveHandler it would keep a
    ''' reference to the closed form and still call ObterFoco on it after every print.
    ''' </summary>
    Private Sub frmBar_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
        RemoveHandler Fiscal.NFCeImpressora.NFCeImpressora.ImpresaoFinalizada, AddressOf ObterFoco
    End Sub

    Public Property LogoutSolicitado As Boolean


    Private Sub frmBar_LostFocus(sender As Object, e As EventArgs)
        Timer1.Enabled = True

    End Sub


    ''' <summary>
    ''' Keeps the debugger from stepping into a handler that runs on every timer interval.
    ''' </summary>
    <DebuggerStepThrough>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is disabled first so the refocus happens once per arming, then the window is
        ' brought forward and shown, and the flag goes back to True so later ticks do nothing.
        If LiberarFoco = False Then
            Timer1.Enabled = False
            SetForegroundWindow(Me.Handle)
            ShowWindow(Me.Handle, 5)
            LiberarFoco = True
        End If
    End Sub

    ''' <summary>
    ''' Each loss of activation arms the timer; the refocus itself still waits for LiberarFoco to be
    ''' False when a tick arrives.
    ''' </summary>
    Private Sub frmBar_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' mMesa is optional, and Nothing is stored unchanged when the form opens without a preselected
    ''' table. The handler added here must stay paired with the RemoveHandler in frmBar_FormClosing.
    ''' </summary>
    Public Sub New(Optional ByVal mMesa As Mesa = Nothing)
        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        mesaSelecionada = mMesa

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        AddHandler Fiscal.NFCeImpressora.NFCeImpressora.ImpresaoFinalizada, AddressOf ObterFoco
    End Sub

    ''' <summary>
    ''' Runs when NFCeImpressora raises ImpresaoFinalizada, returning focus to this form once a
    ''' print finishes.
    ''' </summary>
    Private Sub ObterFoco()
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Lazy getter pattern shared by the Get methods below. On the first call the controller is
    ''' built with a connection string from StringConexaoFactory and tagged with the same server
    ''' type and location. Later calls return the cached field.
    ''' </summary>
    Private Function GetControleMesaConfig() As ControleMesaConfig
        If mControleMesaConfig Is Nothing Then
            mControleMesaConfig = New ControleMesaConfig(
                StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            With mControleMesaConfig
                .Servidor = MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Bar
            End With
        End If
        Return mControleMesaConfig
    End Function

    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(
                StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            With mControleMesa
                .Servidor = MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Bar
            End With
        End If
        Return mControleMesa
    End Function

    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(
                StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            With mControleMesaItem
                .Servidor = MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Bar
            End With
        End If
        Return mControleMesaItem
    End Function

    ''' <summary>
    ''' Merchandise-per-store data comes from Retaguarda using ServidorTipo, not the bar's database
    ''' type.
    ''' </summary>
    Private Function GetControleMercadoriaLoja() As ControleMercadoriaLoja
        If mControleMercadoriaLoja Is Nothing Then
            mControleMercadoriaLoja = New ControleMercadoriaLoja(
                StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Retaguarda))
            With mControleMercadoriaLoja
                .Servidor = MireriaConfig.ServidorTipo
                .Local = Configuracao.Enuns.TipoLocal.Retaguarda
            End With
        End If
        Return mControleMercadoriaLoja
    End Function

    ''' <summary>
    ''' Same controller type as GetControleMercadoriaLoja but pointed at Cloud. It has its own field
    ''' so the local and remote instances never replace each other.
    ''' </summary>
    Private Function GetControleMercadoriaLojaRemoto() As ControleMercadoriaLoja
        If mControleMercadoriaLojaRemoto Is Nothing Then
            mControleMercadoriaLojaRemoto = New ControleMercadoriaLoja(
                StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Cloud))
            With mControleMercadoriaLojaRemoto
                .Servidor = MireriaConfig.ServidorTipo
                .Local = Configuracao.Enuns.TipoLocal.Cloud
            End With
        End If
        Return mControleMercadoriaLojaRemoto
    End Function

    Private Function GetControleMercadoriaRemoto() As ControleMercadoria
        If mControleMercadoriaRemoto Is Nothing Then
            mControleMercadoriaRemoto = New ControleMercadoria(
                StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Cloud))
            With mControleMercadoriaRemoto
                .Servidor = MireriaConfig.ServidorTipo
                .Local = Configuracao.Enuns.TipoLocal.Cloud
            End With
        End If
        Return mControleMercadoriaRemoto
    End Function

    Private Function GetControleMesaItemAcomp() As ControleMesaItemAcomp
        If mControleMesaItemAcomp Is Nothing Then
            mControleMesaItemAcomp = New ControleMesaItemAcomp(
                StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            With mControleMesaItemAcomp
                .Servidor = MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Bar
            End With
        End If
        Return mControleMesaItemAcomp
    End Function

    ''' <summary>
    ''' Unlike the bar and merchandise getters, the vendor, client and observation getters set
    ''' neither Servidor nor Local after construction; only the connection string selects
    ''' Retaguarda.
    ''' </summary>
    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(
                StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Retaguarda))
        End If

        Return mControleVendedor
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(
                StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Retaguarda))
            mControleMercadoria.Local = Configuracao.Enuns.TipoLocal.Retaguarda
            mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
        End If
        Return mControleMercadoria
    End Function

    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(
                    StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Retaguarda))
        End If
        Return mControleCliente
    End Function

    Private Function GetControleRestauranteObservacao() As ControleRestauranteObservacao
        If mControleRestauranteObservacao Is Nothing Then
            mControleRestauranteObservacao = New ControleRestauranteObservacao(
                StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Retaguarda))
        End If
        Return mControleRestauranteObservacao
    End Function

    ''' <summary>
    ''' Builds a new collection on each call, adding product codes before descriptions, from the
    ''' session's cached autocomplete lists.
    ''' </summary>
    Private Function GetAutocomplete() As AutoCompleteStringCollection
        Dim autocomplete As New AutoCompleteStringCollection()
        autocomplete.AddRange(Sessao.BaseAutocompletes.MercadoriaCodigoPesquisa.ToArray())
        autocomplete.AddRange(Sessao.BaseAutocompletes.MercadoriaDescricao.ToArray())
        Return autocomplete
    End Function

    ''' <summary>
    ''' Checks the comanda typed in txtID against the range stored in the configuration row with id
    ''' 1.
    ''' </summary>
    Private Function VerificarComanda() As Boolean
        Dim configComanda = GetControleMesaConfig.BuscarById(1)
        Dim comanda As String = txtID.Text

        ' When search by comanda is off, the text is never parsed and the method returns True for
        ' any input, including empty text.
        If MireriaConfig.Vendas_PesquisarPorComanda Then
            ' Both bounds are inclusive: with a range of 1 to 500, 500 passes and 501 fails
            ' because 500 < 501. CDbl throws on empty or non-numeric text. Or evaluates both
            ' sides, so the text is converted twice.
            If configComanda.IntervaloComandaInicial > CDbl(comanda) Or configComanda.IntervaloComandaFinal < CDbl(comanda) Then
                MessageBox.Show("A comanda selecionada está fora do limite válido para o intervalo de comandas definido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function

End Class

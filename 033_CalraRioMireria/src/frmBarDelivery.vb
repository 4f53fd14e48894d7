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
    Public WithEvents BgWorkerTelefoneChamado As ComponentModel.BackgroundWorker
    Friend WithEvents ligacaoRecebidaNotify As NotifyIcon
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lbValorItem As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtBinaLOG As TextBox
    Friend WithEvents codMercadoria As DataGridViewTextBoxColumn
    Friend WithEvents descr As DataGridViewTextBoxColumn
    Friend WithEvents qtde As DataGridViewTextBoxColumn
    Friend WithEvents lbTotalDescontoPromocao As Label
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
    Private mTabelaPreco As Tipos.Preco = Tipos.Preco.Normal

    Dim LiberarFoco As Boolean = True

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

    Private Sub ObterFoco()


    End Sub

#Region "Controles"

    ''' <summary>
    ''' Each Get function below creates its object on first call and then always returns that
    ''' cached instance. The connection settings are read only then, so configuration changes
    ''' made later do not reach an instance that already exists.
    ''' </summary>
    Private mControlePedido As DataManager.Controle.ControlePedido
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

End Class

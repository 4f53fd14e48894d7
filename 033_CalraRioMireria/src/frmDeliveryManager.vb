Imports System.ComponentModel
Imports System.Threading
Imports ApiFiscal.Enuns
Imports DataManager
Imports Newtonsoft.Json
Imports RestSharp
Imports SAT.Impressao
Imports Alrarel.BarraDeTitulo
Imports Alrarel.ComprovanteMultichannel
Imports Alrarel.VideoAjuda.API
Imports Alrarel.VideoAjuda.API.Enums
Imports Mireria.Controles
Imports Mireria.DataManager.Modelo
Imports Mireria.TEF

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDeliveryManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each platform keeps its own result, configuration and controller fields. All of them are
    ''' Nothing until they are assigned, so every use needs an instance to have been created first.
    ''' </summary>
    Dim mAiqFomeResult As AiqFome.Api.Models.ResultModel
    Dim mAiqFomeConfigModel As AiqFome.Api.Models.ConfigModel
    Dim mAiqFomeController As AiqFome.Api.Controller.ServiceController

    Dim mQueroDeliveryResult As QueroDelivery.Api.Models.ResultModel
    Dim mQueroDeliveryConfigModel As QueroDelivery.Api.Models.ConfigModel
    Dim mQueroDeliveryController As QueroDelivery.Api.Controllers.QueroController

    Private _softDeliveryClientConfig As alrarel.delivery.integration.Client.Configuration
    Private _softDeliveryPedido As alrarel.delivery.integration.Model.Delivery
    Private _softDeliveryApi As alrarel.delivery.integration.Api.DeliveriesApi
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so any handler that touches controls on this form has to marshal back to the UI thread.
    ''' Because the field is declared WithEvents, assigning a new timer moves the Handles bindings
    ''' to it, and setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents _softDeliveryTimer As System.Timers.Timer

    ''' <summary>
    ''' These four status values are plain string literals, so a status only matches when its text
    ''' is exactly equal to one of them.
    ''' </summary>
    Private Const SOFTDELIVERY_STATUS_CANCELLED As String = "CANCELLED"
    Private Const SOFTDELIVERY_STATUS_FINISHED As String = "FINISHED"
    Private Const SOFTDELIVERY_STATUS_PENDENTE As String = "PENDING"
    Private Const SOFTDELIVERY_ARRIVED_AT_STORE As String = "ARRIVED_AT_STORE"

    Dim mQuadeRixResult As QuadeRix.Api.Models.ResultModel
    Dim mQuadeRixConfigModel As QuadeRix.Api.Models.ConfigModel
    Dim mQuadeRixController As QuadeRix.Api.Controller.UaiController

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCardapioQueroDelivery As Button
    Friend WithEvents lbTaxaPedidoPequeno As Label
    Friend WithEvents lbTaxaPedidoPequenoValor As Label
    Friend WithEvents btnCardapioPedeai As Button
    Friend WithEvents lbPedidoUsuario As Label
    Friend WithEvents lbTaxaExtra As Label
    Friend WithEvents lbTaxaExtraValor As Label
    Friend WithEvents lblTroco As Label
    Friend WithEvents lblTrocoValor As Label
    Friend WithEvents tblLayoutStatusEntrega As TableLayoutPanel
    Friend WithEvents lblStatusEntrega As Label
    Friend WithEvents lblStatusEntregaValue As Label
    Friend WithEvents imgStatusEntrega As PictureBox
    Friend WithEvents cmsAcoesItemDelivery As ContextMenuStrip
    Friend WithEvents tsmDetalhesItem As ToolStripMenuItem
    Friend WithEvents imgStatusProblema As PictureBox
    Friend WithEvents cbFiltroStatusEntrega As ComboBox
    Friend WithEvents lblStatusEntregaFiltro As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnPesquisaStatusEntrega As Button
    Friend WithEvents btnPesquisa As Button
    ''' <summary>
    ''' Declared WithEvents, so replacing or clearing this control also moves or drops the event
    ''' handlers bound to it through Handles.
    ''' </summary>
    Friend WithEvents DeliveryListControl1 As DeliveryListControl
    Friend WithEvents lbCodigoColeta As Label
    Friend WithEvents lbNumeroCodigoColeta As Label
    Friend WithEvents btnCardapioQuadeRix As Button
    Friend WithEvents tsmReimprimirVia As ToolStripMenuItem
    Friend WithEvents TableLayoutDetalhesTopoStatusOrigem As TableLayoutPanel
    Friend WithEvents iconOrigem As PictureBox
    Friend WithEvents TableLayoutDetalhesTopoStatus As TableLayoutPanel
    Friend WithEvents Label19 As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblPrevisto As Label
    Friend WithEvents lblHora As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents lblClienteDica As Label

    Dim ifoodApi As IFood.API.Controllers.ServiceController
    Dim ifoodConfig As IFood.API.Models.ConfigModel
    Dim pedidos As List(Of Delivery)
    ''' <summary>
    ''' The order shown in the details panel. Details and actions for the current order read from
    ''' this field rather than from the list.
    ''' </summary>
    Private _pedidoSelecionado As Delivery
    Private context As DeliveryContextDB
    ''' <summary>
    ''' A Boolean field starts as False until it is set.
    ''' </summary>
    Dim serviceAudioNotify As Boolean
    Const DuracaoSom As Short = 5

    'NorteNex
    Dim norteNexConfig As NorteNex.Integracao.API.Models.ApiConfig
    Dim norteNexController As NorteNex.Integracao.API.Controllers.ApiController

    Dim mUberEatsController As UberEats.Api.Controller.ServiceController

    Dim mNomeUsuarioCancelamento As String
    Dim mSupervisor As Vendedor

    ''' <summary>
    ''' This is an ordinary field and is not tied to the form's Visible property. It only changes
    ''' where it is assigned explicitly.
    ''' </summary>
    Private IsVisible As Boolean
    ''' <summary>
    ''' Shared, so a single value is held for every instance of this form. Loading it from one
    ''' window replaces what all other open windows see.
    ''' </summary>
    Private Shared _configuracaoGeral As ConfiguracaoGeral

    Dim mPedeaiResult As PedeAi.Api.Models.ResultModel
    Dim mPedeaiConfigModel As PedeAi.Api.Models.ConfigModel
    Dim mPedeaiController As PedeAi.Api.Controller.ServiceController
    ''' <summary>
    ''' These voucher kinds are exact lowercase literals. Any other spelling matches neither
    ''' constant.
    ''' </summary>
    Private Const VOUCHER_TYPE_FIXED As String = "fixed"
    Private Const VOUCHER_TYPE_PERCENTAGE As String = "percentage"
End Class

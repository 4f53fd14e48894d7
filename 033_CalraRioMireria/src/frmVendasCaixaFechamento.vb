' Declares the designer-side part of a Windows Forms form. It releases its component container on
' disposal, declares the WithEvents controls, and declares the per-instance state fields, the
' constants and one shared data driver. Other code of the class reads and writes these fields:
' Decimal amounts, Boolean flags, client and payment lists, controller objects, and counters such
' as empilhamentoX and controleTabulacao. Fields without initializers start at their type
' defaults: 0 for numbers, False for Booleans and Nothing for references and lists. Only
' listaTransacoesTemporaria and mDriver are created where they are declared.
Imports System.Drawing.Printing
Imports ACBr.Net.DFe.Core.Serializer
Imports Newtonsoft.Json
Imports RestSharp
Imports SAT.Api
Imports SAT.Api.Enums
Imports SAT.Api.Models
Imports Alrarel.BarraDeTitulo
Imports GalbeVan
Imports GalbeVan.Registro
Imports Mireria.CatracaEletronica.Modulos
Imports Mireria.CatracaEletronica.Modulos.ComercialIDI
Imports Mireria.CatracaEletronica.Util
Imports Mireria.CertificadoDigital.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager.AppModels.Comparativo
Imports Mireria.DataManager.AppModels.CpfNota
Imports Mireria.DataManager.AppModels.Rastreamento
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Dao
Imports Mireria.DataManager.Dao.Base
Imports Mireria.DataManager.DaoMySql
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF
Imports Mireria.DataManager.Servicos
Imports Mireria.DataManager.Uteis
Imports Mireria.Facade
Imports Mireria.Facade.NFCe.Modulos
Imports Mireria.Facade.NFe.Modulos
Imports Mireria.PrintManager
Imports Mireria.PrintManager.Modulos.Interfaces
Imports Mireria.PrintManager.Modulos.Util
Imports Mireria.PrintManager.Util
Imports Mireria.TEF.Api
Imports Mireria.TEF.Dao
Imports Mireria.TEF.Dao.Enums
Imports Mireria.TEF.Negocio
Imports Mireria.TEF.Util.TEF
Imports Mireria.TEF.View
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ServiceModel.Channels
Imports DorvoTia.Lib.Enums
Imports DorvoTia.Lib.Models
Imports DorvoTia.Lib.Models.CpfNota.Enums
Imports DorvoTia.Lib.Repositories
Imports Mireria.DataManager.AppModels.QueroBonus
Imports AlrarelQueroBonus
Imports AlrarelQueroBonus.Api
Imports AlrarelQueroBonus.Model
Imports AlsaRex.SAT.Modelo
Imports AlsaRex.LojaConfig
Imports AlsaRex.CloudService
Imports AlrarelQueroBonus.Modal
Imports ACBr.Net.DFe.Core
Imports ACBr.Net.NFSe.Consultas
Imports ACBr.Net.Core.Extensions
Imports Mireria.SoftDelivery.Model
Imports Alrarel.SoftDelivery
Imports Mireria.Facade.NFe
Imports Mireria.NFCeManager.Modelo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True) and only when the
        ' designer created a container, since components stays Nothing if no component was added.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own window handle and resources are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach automatically, and assigning a new
    ''' instance to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents btnQueroBonus As System.Windows.Forms.Button
    Friend WithEvents btnCupomDesconto As System.Windows.Forms.Button
    Friend WithEvents tbLegendasPagamentos As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTaxaServico As System.Windows.Forms.Label
    Friend WithEvents lblTaxaServicoValor As System.Windows.Forms.Label
    Friend WithEvents lblAtalho As System.Windows.Forms.Label
    ''' <summary>
    ''' Typed as JCS.ToggleSwitch, a third-party control rather than a standard CheckBox, so its
    ''' state members follow that library.
    ''' </summary>
    Friend WithEvents chkImprimirFichaConsumo As JCS.ToggleSwitch
    Friend WithEvents lblImprimirFichaConsumo As System.Windows.Forms.Label
    Friend WithEvents lblAguarde As System.Windows.Forms.Label
    ''' <summary>
    ''' Handlers for this worker's DoWork event run on a thread-pool thread, so they cannot touch
    ''' form controls directly. Its completion event is raised back on the thread that started it
    ''' when that thread has a UI synchronization context.
    ''' </summary>
    Friend WithEvents bgwClienteSaldo As System.ComponentModel.BackgroundWorker

    Private vendaConstrutor As Global.Mireria.DataManager.Modelo.Pedido
    Private preVenda As Boolean
    Private preVendaBloquearPagamento As Boolean
    ''' <summary>
    ''' The Decimal amounts below all start at 0D for each new form instance until other code sets
    ''' them.
    ''' </summary>
    Private mValorTotal As Decimal
    Private mValorSubTotal As Decimal
    Private mTaxaPercentual As Decimal
    Private mTaxaValor As Decimal
    Private mValorAcrescimo As Decimal
    Private mValorTroca As Decimal
    Private mValorDesconto As Decimal
    Private mPercentualDesconto As Decimal
    Private mPercentualDescontoNaoArrendodado As Decimal
    Private mPercentualDescontoAlterado As Boolean
    Private mValorSaldo As Decimal
    Private mValorTroco As Decimal
    Private mSenhaDescontoLiberado As Boolean
    Private mCodigoVendedor As Long
    Private mEntregadorCodigo As Long
    Private mCliente As Global.Mireria.DataManager.Modelo.Cliente
    ''' <summary>
    ''' These List fields stay Nothing until assigned, so any code that adds to them or enumerates
    ''' them needs them created first.
    ''' </summary>
    Private mListaCartoesPresente As List(Of Global.Mireria.DataManager.Modelo.CartaoPresente)
    Private mListaCreditoCliente As List(Of Global.Mireria.DataManager.Modelo.CreditoCliente)
    Private mBloquearEnter As Boolean
    Private mObsClienteAvulso As String
    Private mDataHoraAtualECF As DateTime
    Private mDataHoraMovimentolECF As DateTime
    Private mCCF As String
    Private mCheques As List(Of Global.Mireria.DataManager.Modelo.Cheque)
    Private mPreventClose As Boolean
    Private mPreventEscape As Boolean
    Private mCupomQueroBonusSelecionado As AlrarelQueroBonus.Model.CustomerCoupon
    Private mClienteQueroBonusSelecionado As AlrarelQueroBonus.Model.CustomerInfo
    Private mCodigoQueroBonus As String
    Private mCodigoCupomDescontoVendaMaisUtilizado As String
    Private mTipoDescontoVendaMais As Global.Mireria.Configuracao.Enuns.TipoDesconto
    ''' <summary>
    ''' This amount is a Double while the neighbouring amounts are Decimal, so combining them means
    ''' converting between the two types, for example with CDec.
    ''' </summary>
    Private mValorCupomDescontoVendaMais As Double
    Private mIdCupomDescontoVendaMaisResgatado As String
    Private mValorDescontoTaxaServico As Decimal
    Private mNovoPercentualTaxaServico As Decimal
    Private mNovoPercentualTaxaServicoAplicadoNaVenda As Decimal
    Private _taxaServicoConfirmada As Boolean
    Private mCodigoSupervisor As Long
    Private mModoPresenteSelecionado As Boolean
    Private mTipoTabelaPreco As String
    Private mObservacaoPedido As String
    Private mNumeroCupomFiscal As String
    Private mNumeroChamada As String
    Private mIndicador As Long
    Private mComissaoIndicador As Decimal
    Private mTeleEntrega As Boolean
    Private mBarRestaurante As Boolean
    Private mNumeroMesaVendaDireta As Integer
    Private mNumeroMesaAuxiliarVendaDireta As Integer
    Private mMesaQtdPessoas As Integer
    Private mMesaQtdComandas As Integer
    Private mMesaValorAdiantamento As Decimal
    Private mClienteSelecionado As Boolean
    Private mMensagemCupomInicializada As Boolean
    Private mBarNomeCliente As String
    Private mPossuiPromocao As Boolean
    Private integracaoDelivery As String
    Private mControleIndicador As Global.Mireria.DataManager.Controle.ControleIndicador
    Private mControleCliente As Global.Mireria.DataManager.Controle.ControleCliente
    Private mControleIntegrarLojas As Global.Mireria.DataManager.Controle.ControleIntegrarLojas
    Private mControleMercadoria As Global.Mireria.DataManager.Controle.ControleMercadoria
    Private mControleFormaPagamento As Global.Mireria.DataManager.Controle.ControleFormaPagamento
    Private mControleVendedor As Global.Mireria.DataManager.Controle.ControleVendedor
    Private mControleMesa As Global.Mireria.DataManager.Controle.ControleMesa
    Private mAguardarFecharDesconto As Boolean
    Private pararEventoVencimento As Boolean
    Private mNFCeAutorizacao As NFCeAutorizacao
    Private mPrimeiroControle As System.Windows.Forms.Control
    Private _pdvPreVenda As Boolean
    ''' <summary>
    ''' Const values are fixed at compile time and shared by every instance without per-object
    ''' storage.
    ''' </summary>
    Private Const HEIGHT_10 As Integer = 2
    Private Const CONTROLE_POS As String = "txtParcelasCartao"
    Private Const NOME_FORMA_CARTAO_PRESENTE As String = "CARTÃO PRESENTE"
    Private Const NOME_FORMA_PIX As String = "PIX"
    Private Const COMBO_POS As String = "cbCartaoPOS"
    Private Const NOME_FORMA_POS As String = "POS"
    Private Const NOME_LABEL_POS As String = "TEFOFF(POS)"
    Private Const NOME_FORMA_TROCA As String = "TROCA"
    Private Const LIMITE_PARCELADOR As Integer = 99
    ''' <summary>
    ''' This is a composite format string with a single {0} placeholder, so String.Format fills it
    ''' from one argument. Any literal brace added to the text would have to be doubled.
    ''' </summary>
    Private Const PIX_MENSAGEM_DESISTENCIA_FECHAMENTO As String = "Reembolso por cancelamento de compra PDV - Usuário: {0}"
    Private listaPagamentosDisponiveis As List(Of Global.Mireria.DataManager.Modelo.FormaPagamento)
    Private empilhamentoX As Integer
    Private controleTabulacao As Integer
    Private listaControlesPagamento As List(Of System.Windows.Forms.Control)
    ''' <summary>
    ''' The field initializer runs inside each instance's constructor, so every form gets its own
    ''' empty transaction list rather than sharing one.
    ''' </summary>
    Private listaTransacoesTemporaria As New List(Of Global.Mireria.DataManager.ModeloTEF.TransacaoTD)
    ''' <summary>
    ''' Declared As Object, so member calls on these fields are late-bound and resolved only at run
    ''' time.
    ''' </summary>
    Private formIteracao As Object
    Private lastSender As Object
    Private vData As String
    Private mMensagemSatExibida As Boolean
    ''' <summary>
    ''' Shared means one Driver serves every instance of this form. It is built from the default
    ''' remote connection string when the type is first initialized, and an exception there would
    ''' surface as a TypeInitializationException and leave the class unusable.
    ''' </summary>
    Private Shared mDriver As New Global.Mireria.DataManager.Driver.Driver(Of Object)(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto())

End Class

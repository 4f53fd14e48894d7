' Declares the controls and private state of a Windows Forms window that another part of this
' partial class builds and drives. The form shows labels, a grid and several buttons of the
' project's own button type, plus two sets of grid columns. The private fields hold the form's
' working state: lists of groups, goods and launched items, running totals, flags, the selected
' goods and quantities, and one controller object per data area. Every field starts at its
' language default, so the other parts must assign the lists and controllers before reading them.
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.PDV
Imports System.Drawing.Drawing2D
Imports ACBrLib.NFe
Imports CalraRio.Mireria.Util.Controles
Imports CalraRio.Mireria.Util.IFood
Imports IFood.API
Imports IFood.API.Models
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports CalraRio.Mireria.Exceptions
Imports CalraRio.Mireria.Util.MercadoEletronico
Imports CalraRio.Mireria.Fiscal


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmBarTouchLancamento
   Inherits System.Windows.Forms.Form

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   ''' <summary>
   ''' Friend lets other code in the same assembly reach each control. WithEvents lets methods with
   ''' a Handles clause bind to its events, and assigning a new instance to the field moves those
   ''' handlers to the new control.
   ''' </summary>
   Friend WithEvents lgQtdePessoas As System.Windows.Forms.Label
   Friend WithEvents lbID As System.Windows.Forms.Label
   Friend WithEvents lbPessoas As System.Windows.Forms.Label
   Friend WithEvents lbMesa As System.Windows.Forms.Label
   Friend WithEvents lbItensLancados As System.Windows.Forms.Label
   Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents dgItensMesa As System.Windows.Forms.DataGridView
   Friend WithEvents btnItensAdicionarQuantidade As CalraRio.Mireria.Util.Controles.BotaoSemFoco
   Friend WithEvents btnRemoverTaxaServico As CalraRio.Mireria.Util.Controles.BotaoSemFoco
   Friend WithEvents lbLancamentoAtual As System.Windows.Forms.Label
   Friend WithEvents pnTotais As System.Windows.Forms.Panel
   Friend WithEvents lbValorTotalLegenda As System.Windows.Forms.Label
   Friend WithEvents lbValorTotalItensLancados As System.Windows.Forms.Label
   Friend WithEvents lbSubTotalLegenda As System.Windows.Forms.Label
   Friend WithEvents lbValorSubTotalItensLancados As System.Windows.Forms.Label
   Friend WithEvents lbValorServicoItensLancados As System.Windows.Forms.Label
   Friend WithEvents lbValorDescontoItensLancados As System.Windows.Forms.Label
   Friend WithEvents lbValorDesconto As System.Windows.Forms.Label
   Friend WithEvents lbValorServico As System.Windows.Forms.Label
   Friend WithEvents lbQuantidadeItensLancados As System.Windows.Forms.Label
   Friend WithEvents lbVolumes As System.Windows.Forms.Label
   Friend WithEvents lbQuantidadeVolumesItensLancados As System.Windows.Forms.Label
   Friend WithEvents btnQuantidadePessoas As CalraRio.Mireria.Util.Controles.BotaoSemFoco
   Friend WithEvents BotaoGrupoMercadoria8 As CalraRio.Mireria.BotaoGrupoMercadoria
   Friend WithEvents btnFinalizarPedido As CalraRio.Mireria.Util.Controles.BotaoSemFoco
   Friend WithEvents txtComandaMesa As System.Windows.Forms.Label
   Friend WithEvents lbComandaMesa As System.Windows.Forms.Label
   Friend WithEvents btnCancelarItem As CalraRio.Mireria.Util.Controles.BotaoSemFoco
   ''' <summary>
   ''' This column set and the one declared from DataGridViewTextBoxColumn20 on have the same shape:
   ''' seven text columns, one checkbox column and a final text column.
   ''' </summary>
   Friend WithEvents IDItem As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents IDMercadoria As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents CodigoPesquisa As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents Decricao As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents Quantidade As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents PrecoVenda As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents ValorTotal As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents cancelado As System.Windows.Forms.DataGridViewCheckBoxColumn
   Friend WithEvents guiditem As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
   Friend WithEvents guiditemMesa As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents btnDesbloquearLancamento As CalraRio.Mireria.Util.Controles.BotaoSemFoco
   Friend WithEvents lblTara As System.Windows.Forms.Label

   ''' <summary>
   ''' Being Const, these page sizes are fixed at compile time and shared by every instance. One is
   ''' 8 and the other is 16, so any code that splits the lists into pages by them changes when they
   ''' change.
   ''' </summary>
   Private Const GRUPOSPORPAGINA As Integer = 8
   Private Const MERCADORIASPORPAGINA As Integer = 16
   ''' <summary>
   ''' Each of these lists is Nothing until assigned, so calling a member on one before that throws
   ''' NullReferenceException.
   ''' </summary>
   Private mListaGrupos As List(Of String)
   Private mListaMercadorias As List(Of Mercadoria)
   Private mListaMercadoriasGrupo As List(Of Mercadoria)
   Private mCorGrupo As System.Drawing.Color
   ''' <summary>
   ''' Two separate PedidoItem lists let the form keep two item sets apart. Neither is created here.
   ''' </summary>
   Private mListaItensLancados As List(Of PedidoItem)
   Private mListaItensLancadosMesa As List(Of PedidoItem)
   ''' <summary>
   ''' Integer fields start at 0 until set.
   ''' </summary>
   Private mIDLancamento As Integer
   Private mNumeroPessoas As Integer

   Private mIDAuxilixarLancamento As Integer

   ''' <summary>
   ''' All five names in this one statement share the Decimal type and start at 0D. Decimal keeps
   ''' base-10 fractions exact, so a value like 0.1 is added without binary rounding error.
   ''' </summary>
   Private mPercentualDescontoConcedido, mSubTotal, mTotal, mValorDescontoConcedido, mServico As Decimal
   Private mVolumes As Integer
   ''' <summary>
   ''' Declared as Long rather than Integer, so this count can exceed Integer.MaxValue, 2147483647,
   ''' without overflow.
   ''' </summary>
   Private mQuatidadeItens As Long

   ''' <summary>
   ''' Boolean fields such as this one, the blocked flag and the scale flag start as False.
   ''' </summary>
   Private mNaoCobrar10 As Boolean

   Private mAtendenteID As Integer
   Private mAtendenteNome As String
   Private mLancamentoBloqueado As Boolean

   Private mCliente As Cliente
   Private mListaObservacoes As List(Of RestauranteObservacao)

   Private mPesoCapturadoBalanca As Boolean

   ''' <summary>
   ''' These two flags also start as False, so their behaviour stays off until other code sets them.
   ''' </summary>
   Private preventeFocusMercadoria As Boolean
   Private suprimirTecla As Boolean

   ''' <summary>
   ''' Holds one Mercadoria at a time and is Nothing until something is selected. The two Decimal
   ''' quantities below start at 0D.
   ''' </summary>
   Private mMercadoria As Mercadoria
   Private quantidadeVendida As Decimal
   Private mQuantidadeBalanca As Decimal

   ''' <summary>
   ''' As an enum-typed field, this starts at the member whose value is 0 until it is assigned.
   ''' </summary>
   Private mTipoTela As TipoTelaLancamento

   ''' <summary>
   ''' Two fields of the same ControleMercadoriaLoja type can hold two separate controller instances
   ''' at once. Every controller field here is Nothing until created.
   ''' </summary>
   Private mControleMercadoriaLoja As ControleMercadoriaLoja
   Private mControleMercadoriaLojaRemoto As ControleMercadoriaLoja
   Private mControleCliente As ControleCliente
   Private mControleVendedor As ControleVendedor
   Private mControleMercadoria As ControleMercadoria
   Private mControleMesa As DataManager.Controle.ControleMesa
   Private mControleMesaItem As ControleMesaItem
   Private mControleRestauranteObservacao As ControleRestauranteObservacao
   Private mControleMesaItemAcompanhamento As ControleMesaItemAcomp
End Class

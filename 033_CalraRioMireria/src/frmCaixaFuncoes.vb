Imports System.ComponentModel
Imports Acesso.Biblioteca
Imports System.Drawing.Printing
Imports Alrarel.ApiLocal
Imports Newtonsoft.Json
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Validador
Imports Mireria.DataManager.Enumerador
Imports Mireria.DataManager.Utilitario
Imports Alrarel.SmsTotalTech.Lib
Imports Mireria.DataManager

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCaixaFuncoes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only on an explicit Dispose call. On the finalizer
            ' path (disposing False) other managed objects may already be gone, so they are not
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally block makes sure the base form is always disposed, even if disposing the
            ' component list throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbTotalValor As Label
    Friend WithEvents lbAviso As Label
    Friend WithEvents dgDigitacao As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents lbSangria As Label
    Friend WithEvents txtSangria As TextBox
    Friend WithEvents MeuTeclado As Teclado_L2
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents PanelIntervaloComanda As Panel
    Friend WithEvents txtIntervaloComandaFinal As TextBox
    Friend WithEvents txtIntervaloComandaInicial As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnTestarImpressoes As Button
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents pagamento As DataGridViewTextBoxColumn
    Friend WithEvents id As DataGridViewTextBoxColumn
    Friend WithEvents valor As DataGridViewTextBoxColumn

    ''' <summary>
    ''' This list stays Nothing until it is assigned, so reading it earlier throws a null reference.
    ''' </summary>
    Private mListaPedido As List(Of Pedido)
    ''' <summary>
    ''' This shift value starts at 0 and the Boolean flags below start False until code sets them.
    ''' </summary>
    Private mTurnoDefinido As Integer

    ''' <summary>
    ''' With WithEvents, any Handles clauses move to whatever worker is assigned here. Assigning a
    ''' new instance stops events from the old one.
    ''' </summary>
    Private WithEvents _bgWorker As BackgroundWorker
    Private _frmLoad As frmCaixaFuncoesMessageBox
    Private caixaFechado As Boolean
    Private txtEnterAcioned As Boolean

    Private mControladorCaixaRegistroDigitacaoRemoto As ControleCaixaRegistroDigitacao
    Private mControladorCaixaRegistroDigitacaoLocal As ControleCaixaRegistroDigitacao
    Private mControleMesaConfig As ControleMesaConfig
    Private mControleMesa As ControleMesa
    Private mControleCaixaLancamento As ControleCaixaLancamento
    Private mControleSMSEnvio As ControleSMSEnvio
    Private mControleEmpresaContatos As ControleEmpresaContato
    Private mControlePedido As ControlePedido
    Private mControlePedidoItem As ControlePedidoItem
    Private mControlePedidoPagamento As ControlePedidoPagamento
    Private mControleGrupo As ControleGrupo
    Private mControleRestauranteGrupoFamilia As ControleRestauranteGrupoFamilia

    Private mTipoCaixa As CaixaFuncoesTipo
    Private mDriver As Driver.Driver(Of Object)
    Private lastSender As Object
    Private vData As String

End Class

' Declares the designer-generated part of a Windows Forms order panel: its layout panels, status
' legend, ordering, options and navigation buttons, two timers and a context menu. It also holds
' runtime state: the order view-model lists, the currently selected order and tile elements, and
' the current ordering and filter values. Dispose frees the designer's component container before
' the base form disposes itself. Fields declared WithEvents let methods of this partial class
' attach handlers with Handles clauses.
Imports CalraRio.Mireria.KDS.Utils

Namespace KDS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmKDSPainel
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' A True disposing means an explicit Dispose call, so managed components are released;
            ' a False value skips them. The Nothing check covers a form whose container was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its handle and child controls even
            ' if disposing the components container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A FlowLayoutPanel places its child controls one after another and wraps them onto a new row
    ''' when the width runs out.
    ''' </summary>
    Friend WithEvents pnlTilesPedidos As FlowLayoutPanel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents tblLayoutMain As TableLayoutPanel
    Friend WithEvents pnlFooter As Panel
    Friend WithEvents grpOpcoes As GroupBox
    Friend WithEvents grpOrdenar As GroupBox
    Friend WithEvents grpStatus As GroupBox
    Friend WithEvents grpNavegacao As GroupBox
    Friend WithEvents imgStatusCinza As PictureBox
    Friend WithEvents imgStatusRoxo As PictureBox
    Friend WithEvents imgStatusVermelho As PictureBox
    Friend WithEvents imgStatusAzul As PictureBox
    Friend WithEvents imgStatusVerde As PictureBox
    Friend WithEvents imgStatusAmarelo As PictureBox
    Friend WithEvents imgStatusLaranja As PictureBox
    Friend WithEvents lblStatusPriorizado As Label
    Friend WithEvents lblStatusCancelado As Label
    Friend WithEvents lblStatusEntregue As Label
    Friend WithEvents lblStatusPronto As Label
    Friend WithEvents lblStatusAtrasado As Label
    Friend WithEvents lblStatusEmPreparo As Label
    Friend WithEvents lblStatusEmEspera As Label
    Friend WithEvents tblLayoutOrdenar As TableLayoutPanel
    Friend WithEvents btnOrdenarPriorizados As Button
    Friend WithEvents btnOrdenarAtrasados As Button
    Friend WithEvents btnOrdenarPadrao As Button
    Friend WithEvents btnOrdenarMaiorTempo As Button
    Friend WithEvents tblLayoutOpcoes As TableLayoutPanel
    Friend WithEvents btnOpcoesConfigurar As Button
    Friend WithEvents btnOpcoesImprimir As Button
    Friend WithEvents btnOpcoesLimparTela As Button
    Friend WithEvents btnOpcoesEntregues As Button
    Friend WithEvents btnOpcoesPriorizar As Button
    Friend WithEvents btnOpcoesCancelados As Button
    Friend WithEvents tblLayoutNavegacao As TableLayoutPanel
    Friend WithEvents btnNavegacaoPaginaAnterior As Button
    Friend WithEvents btnNavegacaoInicio As Button
    Friend WithEvents btnNavegacaoPaginaProxima As Button
    Friend WithEvents lblPagina As Label
    Friend WithEvents timerAtualizarPainel As Timer
    Friend WithEvents ctxMenuPriorizar As ContextMenuStrip
    Friend WithEvents DespriorizarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnNavegacaoUltima As Button
    Friend WithEvents lblDataHoraAtual As Label
    Friend WithEvents timerAtualizarDataHora As Timer

    'Listas de Objetos principais
    Private _listaPedidosOriginal As List(Of ViewModels.KDSPedidoViewModel)
    Private _listaPedidos As List(Of ViewModels.KDSPedidoViewModel) 'Copia da lista original para manipulação em tempo de execução
    ''' <summary>
    ''' Holds a single order reference, so at most one order counts as selected at a time.
    ''' </summary>
    Private _pedidoSelecionado As ViewModels.KDSPedidoViewModel

    'Objetos de nível mais baixo

    Private _ctlTilePedido As Components.UC_KDSTilePedido
    Private _ctlTilePedidoSelecionado As Components.UC_KDSTilePedido

    Private _ctlTilePedidoItemSelecionado As Components.UC_KDSTilePedidoItem

    Private _ctlTilePedidoItemComboSelecionado As Components.UC_KDSTilePedidoItemCombo

    Private _ctlTilePedidoItemComboItemSelecionado As Components.UC_KDSTilePedidoItemComboItem

    'Variáveis de Paginação

    'Variáveis de Ordenação e Filtro
    Private _ordenacaoAtual As Enums.Ordenacao
    Private _filtroAtual As Enums.Filtro

    'Painel de Pedidos

    Private TITULO As String

End Class
End Namespace

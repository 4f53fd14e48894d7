' Partial form class that disposes its component container, declares event-bound controls, and
' holds private instance state: the current order, the selected seller, customer and product, a
' decimal quantity and several Boolean flags, so each form instance tracks its own order.
Imports Mireria.DataManager.Modelo
Imports System.IO.Ports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDeliveryLancamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base disposal still runs even if disposing the container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not during finalization,
            ' and is skipped when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves the handlers to it.
    ''' </summary>
    Friend WithEvents Label14 As Label
    Friend WithEvents btnTaxaEntrega As Button
    Friend WithEvents cbxFormaPagamento As ComboBox
    Friend WithEvents txtClienteCpf As TextBox
    Friend WithEvents lblClienteCpf As Label
    Friend WithEvents btnBalanca As Button
    Friend WithEvents cbxProdutoTabelaPreco As ComboBox
    Friend WithEvents lblProdutoTabelaPreco As Label
    Friend WithEvents menuItemExcluir As ToolStripMenuItem
    Friend WithEvents btnClientePesquisar As Button
    Friend WithEvents txtProdutoCodigo As TextBox
    Friend WithEvents lblCodigoExibicao As Label
    Friend WithEvents menuItemCancelar As ToolStripMenuItem
    Friend WithEvents pnLabelReferenciaObservacao As Panel
    Friend WithEvents pnReferenciaObservacao As Panel
    Friend WithEvents txtClientePontoReferencia As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents TextObservacao As TextBox
    Friend WithEvents lblTara As Label
    Friend WithEvents txtTara As TextBox
    Friend WithEvents txtClienteTelefone As MaskedTextBox

    'ATRIBUTOS
    Private context As DeliveryContextDB
    Private pedido As DataManager.Modelo.Delivery
    Private atendenteSelecionado As Vendedor
    Private clienteSelecionado As Cliente
    Private produtoSelecionado As Mercadoria
    Private startView As Boolean
    Private mQuantidadeBalanca As Decimal
    Private isCodigoBalanca As Boolean
    Private mPrecoAlterado As Boolean
    Private isCombo As Boolean

    ''' <summary>
    ''' This list of name-to-value dictionaries starts as Nothing and must be created before entries
    ''' are added.
    ''' </summary>
    Private listAuditoriasTemp As List(Of Dictionary(Of String, Object))

End Class

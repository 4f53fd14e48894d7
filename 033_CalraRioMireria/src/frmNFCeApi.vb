Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.ViewModels.NFE
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNFCeApi
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if releasing the components throws, so
        ' the form's own cleanup is never skipped.
        Try
            ' Components are released only on an explicit Dispose, not from a finalizer. The
            ' container stays Nothing when the designer added no components that need it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents cellToolTip As ToolTip
    ''' <summary>
    ''' Public, unlike the other controls, so code outside the form can read or set it directly.
    ''' </summary>
    Public WithEvents lblQuantidade As Label

    Private mPedidos As List(Of Pedido)
    ''' <summary>
    ''' Declared as Object, so member calls on it are late-bound and fail only at run time if the
    ''' member does not exist.
    ''' </summary>
    Private ObjNFe As Object

    Private mListaNotasDataGrid As List(Of LinhaListaNotas)
    ''' <summary>
    ''' A sortable binding list, so the grid bound to it can be ordered by its column headers.
    ''' </summary>
    Private mListaNotasDataGridBindingSource As SortableBindingList(Of LinhaListaNotas)

    Private Const CK_SELECIONADO = "ck"

    Private Const JUSTIFICATIVA_CONTINGENCIA As String = "Venda cancelada em contingência."

    ''' <summary>
    ''' Auto-implemented property that stays Nothing until assigned, so a For Each over it before
    ''' then throws.
    ''' </summary>
    Private Property ListNFCePendentes As List(Of Pedido)
    Dim nomeSupervisor As String
    Private Const Cancelado As String = "Cancelada"

    Private mControleItens As ControlePedidoItem
    Private mControlePedidoPagamento As ControlePedidoPagamento
    Private mControleFormaPagamento As ControleFormaPagamento
    Private mControleMercadoria As ControleMercadoria
    Private mControleMercadoriaRemoto As ControleMercadoria
End Class

' Shows a customer's name and requested products from the order view model passed to the
' constructor in a read-only grid. Nothing shows until ExibirItensPedido is called. That method
' fills the name box, binds the product list, then rebuilds the columns and resizes the control.
' Selection is cleared on load and whenever a cell is entered. Price and total cells are shown as
' currency.
Imports System.ComponentModel

Public Class ucProdutosSolicitados
    Private _pedido As TaNoMenuPedidoViewModel
    Public Sub New(pedido As TaNoMenuPedidoViewModel)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _pedido = pedido
    End Sub

    ''' <summary>
    ''' Replaces every existing column with five fixed ones. Each DataPropertyName must match a
    ''' property of the bound product items for its cells to fill.
    ''' </summary>
    Private Sub FormatarDataGridView()
        dgvProdutos.Columns.Clear()

        Dim codigo As New DataGridViewTextBoxColumn With {
            .Name = "Codigo",
            .DataPropertyName = "Codigo",
            .HeaderText = "Código",
            .Width = 80}

        Dim descricao As New DataGridViewTextBoxColumn With {
            .Name = "Descricao",
            .DataPropertyName = "Descricao",
            .HeaderText = "Descrição",
            .Width = 407}

        Dim quantidade As New DataGridViewTextBoxColumn With {
            .Name = "Quantidade",
            .DataPropertyName = "Quantidade",
            .HeaderText = "Quantidade",
            .Width = 80}

        Dim preco As New DataGridViewTextBoxColumn With {
            .Name = "Preco",
            .DataPropertyName = "Preco",
            .HeaderText = "Preço",
            .Width = 80}

        Dim total As New DataGridViewTextBoxColumn With {
            .Name = "Total",
            .DataPropertyName = "Total",
            .HeaderText = "Total",
            .Width = 80}

        preco.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        total.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        dgvProdutos.Columns.Add(codigo)
        dgvProdutos.Columns.Add(descricao)
        dgvProdutos.Columns.Add(quantidade)
        dgvProdutos.Columns.Add(preco)
        dgvProdutos.Columns.Add(total)

        ' Only visible rows are counted, so the grid needs no scrollbar. For example, 3 rows of 22
        ' px plus a 23 px header and a 40 px tblCliente give a height of 129.
        Dim alturaUtilizavelDGV = dgvProdutos.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
        Dim alturaHeader = dgvProdutos.ColumnHeadersHeight

        Me.Height = alturaUtilizavelDGV + alturaHeader + tblCliente.Height

        dgvProdutos.EnableHeadersVisualStyles = False
        dgvProdutos.ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
    End Sub

    Public Sub ExibirItensPedido()
        txtNomeCliente.Text = _pedido.NomeCliente
        dgvProdutos.DataSource = _pedido.Produtos
        ' Runs after DataSource is set, so the row heights it sums are those of the bound
        ' products.
        FormatarDataGridView()
    End Sub

    Private Sub ucProdutosSolicitados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvProdutos.ClearSelection()
    End Sub

    Private Sub dgvProdutos_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProdutos.CellEnter
        ' Clearing on every cell entry keeps any cell from staying highlighted, so the grid reads
        ' as display-only.
        dgvProdutos.ClearSelection()
    End Sub

    Private Sub dgvProdutos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvProdutos.CellFormatting
        If e.ColumnIndex = dgvProdutos.Columns("Preco").Index Or e.ColumnIndex = dgvProdutos.Columns("Total").Index Then
            ' Negative row indexes are header cells and are left as they are.
            If e.RowIndex >= 0 Then
                If IsNumeric(e.Value) Then
                    ' Numeric values are parsed and shown as currency with two decimals in the
                    ' current culture. Non-numeric values keep their raw text.
                    e.Value = Decimal.Parse(e.Value).ToString("C2")
                    e.FormattingApplied = True
                End If
            End If
        End If
    End Sub
End Class

Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The register's sales, picked by day or by the fiscal note's series and number: the main
''' window's F10 looks at them, the functions menu reprints the chosen NFC-e and the SAT menu
''' reprints or cancels the chosen CF-e. PedidoSelecionado holds the chosen sale with its client
''' and items once the dialog returns OK.
''' </summary>
Public Class frmCarregarVenda
    Inherits Form

    Private WithEvents dtpData As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 110}
    Private WithEvents txtSerie As New TextBox With {.Width = 50}
    Private WithEvents txtNumero As New TextBox With {.Width = 90}
    Private WithEvents btnBuscar As New Button With {.Text = "Buscar", .AutoSize = True}
    Friend WithEvents dgvVendas As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .RowHeadersVisible = False}
    Friend WithEvents lblItens As New Label With {.AutoSize = True}
    Friend WithEvents btnSelecionar As New Button With {.Text = "Selecionar", .AutoSize = True}
    Private WithEvents btnCancelar As New Button With {.Text = "Cancelar", .AutoSize = True, .DialogResult = DialogResult.Cancel}

    Private mVendas As New List(Of Pedido)

    ''' <summary>
    ''' Whether the items' discounts are left out of the chosen sale's item total (the SAT screens
    ''' set False: the CF-e carries them).
    ''' </summary>
    Public Property IgnorarDescontoNoItem As Boolean = True

    Public ReadOnly Property PedidoSelecionado As Pedido

    ''' <summary>
    ''' listarVendas opens on the day's sales; otherwise on the sale of the given series and number.
    ''' </summary>
    Public Sub New(listarVendas As Boolean, Optional serie As String = Nothing, Optional nota As String = Nothing)
        Text = "Vendas"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(720, 480)
        KeyPreview = True
        CancelButton = btnCancelar
        Dim filtros As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        filtros.Controls.AddRange({New Label With {.Text = "Data", .AutoSize = True, .Anchor = AnchorStyles.Left}, dtpData,
                                   New Label With {.Text = "Série", .AutoSize = True, .Anchor = AnchorStyles.Left}, txtSerie,
                                   New Label With {.Text = "Número", .AutoSize = True, .Anchor = AnchorStyles.Left}, txtNumero, btnBuscar})
        Dim rodape As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        rodape.Controls.AddRange({btnCancelar, btnSelecionar, lblItens})
        Controls.AddRange({dgvVendas, filtros, rodape})
        dgvVendas.Columns.Add("ID", "Pedido")
        dgvVendas.Columns.Add("Data", "Data")
        dgvVendas.Columns.Add("Serie", "Série")
        dgvVendas.Columns.Add("Numero", "Número")
        dgvVendas.Columns.Add("Valor", "Valor")
        If Not listarVendas Then
            txtSerie.Text = serie
            txtNumero.Text = nota
        End If
    End Sub

    Private Sub frmCarregarVenda_Load(sender As Object, e As EventArgs) Handles Me.Load
        Buscar()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' A number typed searches that note (in the series, if one is typed); else the day picked.
    ''' </summary>
    Private Sub Buscar()
        Try
            Dim controle = ControleFactory(Of Pedido).GetLocal
            Dim numero As Integer
            If Integer.TryParse(txtNumero.Text.Trim, numero) Then
                Dim parametros As New Dictionary(Of String, Object) From {{"@numero", numero}}
                Dim where = "NFCe_NRO = @numero"
                If txtSerie.Text.Trim <> "" Then
                    where &= " AND NFCe_Serie = @serie"
                    parametros.Add("@serie", txtSerie.Text.Trim)
                End If
                mVendas = controle.BuscarAlternativo(where, parametros)
            Else
                mVendas = controle.BuscarAlternativo("DataVenda >= @inicio AND DataVenda < @fim",
                    New Dictionary(Of String, Object) From {{"@inicio", dtpData.Value.Date}, {"@fim", dtpData.Value.Date.AddDays(1)}})
            End If
        Catch ex As Exception
            LogException.Main(ex)
            mVendas = New List(Of Pedido)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        dgvVendas.Rows.Clear()
        For Each venda In mVendas.OrderByDescending(Function(v) v.DataVenda)
            dgvVendas.Rows.Add(venda.ID, venda.DataVenda, venda.NFCe_Serie, venda.NFCe_NRO, venda.ValorTotal.ToString("N2"))
        Next
        lblItens.Text = String.Empty
    End Sub

    ''' <summary>
    ''' The chosen sale with its client and items; the label sums its items.
    ''' </summary>
    Private Function CarregarSelecionada() As Pedido
        If dgvVendas.CurrentRow Is Nothing Then Return Nothing
        Dim id = CInt(dgvVendas.CurrentRow.Cells("ID").Value)
        Dim venda = mVendas.FirstOrDefault(Function(v) v.ID = id)
        If venda Is Nothing Then Return Nothing
        venda.Itens = ControleFactory(Of PedidoItem).GetLocal.BuscarByField("PedidoID", venda.ID)
        If venda.ClienteID > 0 Then venda.Cliente = ControleFactory(Of Cliente).GetLocal.BuscarById(venda.ClienteID)
        Dim itens = venda.Itens.Where(Function(i) Not i.Cancelado)
        Dim total = itens.Sum(Function(i) i.Quantidade * i.Preco - If(IgnorarDescontoNoItem, 0D, i.DescontoItem))
        lblItens.Text = String.Format("Itens: {0}   Total: {1:C}", itens.Count, total)
        Return venda
    End Function

    Private Sub dgvVendas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvVendas.SelectionChanged
        If dgvVendas.Focused Then CarregarSelecionada()
    End Sub

    Private Sub btnSelecionar_Click(sender As Object, e As EventArgs) Handles btnSelecionar.Click
        Dim venda = CarregarSelecionada()
        If venda Is Nothing Then
            MessageBox.Show("Selecione uma venda.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        _PedidoSelecionado = venda
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub dgvVendas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVendas.CellDoubleClick
        If e.RowIndex >= 0 Then btnSelecionar_Click(sender, e)
    End Sub

    Private Sub dgvVendas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvVendas.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            btnSelecionar_Click(sender, e)
        End If
    End Sub

End Class

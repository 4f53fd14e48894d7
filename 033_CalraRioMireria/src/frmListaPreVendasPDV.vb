Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.ViewModels.PreVendaPDV
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

''' <summary>
''' The pre-sales of the last 30 days (LinhaListaPreVendaPDV rows, the newest first), opened from
''' frmMenuFiscal2's pre-sales button: the one chosen (Enter or a double click) is loaded in the
''' pre-sale checkout, frmTelaCaixa. From the checkout itself (F4, AbrirTelaCaixa False) the choice
''' is only handed back in PedidoSelecionado.
''' </summary>
Public Class frmListaPreVendasPDV
    Inherits Form

    Friend WithEvents dgvPreVendas As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
        .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False}
    Friend WithEvents btnCarregar As New Button With {.Text = "Enter - Carregar", .Dock = DockStyle.Right, .Width = 140}
    Friend WithEvents btnFechar As New Button With {.Text = "Esc - Fechar", .Dock = DockStyle.Right, .Width = 120}

    ''' <summary>True (from the menu): the pre-sale chosen opens in frmTelaCaixa.</summary>
    Public Property AbrirTelaCaixa As Boolean = True
    Public Property PedidoSelecionado As Pedido

    Public Sub New()
        Text = "Pré-Vendas"
        Size = New Size(800, 450)
        StartPosition = FormStartPosition.CenterScreen
        KeyPreview = True
        Dim botoes As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        botoes.Controls.Add(btnCarregar)
        botoes.Controls.Add(btnFechar)
        Controls.Add(dgvPreVendas)
        Controls.Add(botoes)
    End Sub

    ''' <summary>
    ''' The modes whose pre-sales are the back office's, read through its API (ApiFiscal and
    ''' CacheUtil.ModoBackOffice's): the list, the checkout (frmTelaCaixa), the recovery
    ''' (frmVendaRecuperar) and the paid pre-sale's clearing ask this.
    ''' </summary>
    Friend Shared Function PreVendasDoBackOffice() As Boolean
        Return MireriaConfig.ServidorTipo = Enuns.TipoServidor.ApiFiscal OrElse DB.Util.CacheUtil.ModoBackOffice()
    End Function

    Private Sub frmListaPreVendasPDV_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim preVendas As List(Of Pedido)
            ' The back-office modes read the back office's pre-sales; the others the server database.
            If PreVendasDoBackOffice() Then
                preVendas = BriveVo.Requests.ApiPedidos.GetPreVendas(Date.Today.AddDays(-30), Date.Today, pre_venda_pdv:=True)
            Else
                Dim controle As New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionRemoto)
                preVendas = controle.BuscarAlternativo("PreVenda <> 0 AND prevenda_numero > 0 AND DataVenda >= @data", New Dictionary(Of String, Object) From {{"@data", Date.Today.AddDays(-30)}})
                For Each p In preVendas
                    p.Cliente = ControleFactory(Of Cliente).GetServer.BuscarById(p.ClienteID)
                Next
            End If
            dgvPreVendas.DataSource = preVendas.OrderByDescending(Function(p) p.HoraVenda).Select(Function(p) New LinhaListaPreVendaPDV(p)).ToList()
            LinhaGridUtil(Of LinhaListaPreVendaPDV).DefineColumnsLayout(dgvPreVendas)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(String.Format("Não foi possível buscar as pré-vendas. Motivo: {0}", ex.Message), "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Carregar()
        Dim linha = TryCast(dgvPreVendas.CurrentRow?.DataBoundItem, LinhaListaPreVendaPDV)
        If linha Is Nothing Then
            MessageBox.Show("Selecione uma pré-venda.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        PedidoSelecionado = linha.PedidoBase()
        If AbrirTelaCaixa Then
            Using tela As New frmTelaCaixa(PedidoSelecionado)
                tela.ShowDialog()
            End Using
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCarregar_Click(sender As Object, e As EventArgs) Handles btnCarregar.Click
        Carregar()
    End Sub

    Private Sub dgvPreVendas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPreVendas.CellDoubleClick
        If e.RowIndex >= 0 Then Carregar()
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub frmListaPreVendasPDV_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Carregar()
        ElseIf e.KeyCode = Keys.Escape Then
            btnFechar.PerformClick()
        End If
    End Sub

End Class

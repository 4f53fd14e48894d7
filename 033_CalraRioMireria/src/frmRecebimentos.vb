Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Util

''' <summary>
''' Receives a client's open receivables (ContasReceber of the client's sales, not yet paid): the
''' installments checked are paid in cash, the receipt is printed by the fiscal printer and the cash
''' comes into the drawer as a receipt entry (CaixaLancamento, RECEBIMENTO).
''' </summary>
Public Class frmRecebimentos
    Inherits Form

    Private Const COL_RECEBER As String = "Receber"

    Public WithEvents txtCliente As New TextBox With {.Location = New Point(12, 30), .Width = 400}
    Public WithEvents btnPesquisar As New Button With {.Text = "Pesquisar", .Location = New Point(418, 29), .Width = 90}
    Public WithEvents cbCliente As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 60), .Width = 496, .DisplayMember = "RazaoSocial"}
    Public WithEvents dgContas As New DataGridView With {.Location = New Point(12, 90), .Size = New Size(496, 220), .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Public lbTotal As New Label With {.Location = New Point(12, 322), .AutoSize = True, .Font = New Font("Tahoma", 10.0!, FontStyle.Bold)}
    Public WithEvents btnReceber As New Button With {.Text = "Receber", .Location = New Point(337, 318), .Width = 83}
    Public WithEvents btnFechar As New Button With {.Text = "Fechar", .DialogResult = DialogResult.Cancel, .Location = New Point(425, 318), .Width = 83}

    Private mContas As New List(Of ContasReceber)

    Public Sub New()
        Text = "Recebimentos"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(520, 352)
        Controls.Add(New Label With {.Text = "Cliente", .Location = New Point(12, 12), .AutoSize = True})
        Controls.AddRange({txtCliente, btnPesquisar, cbCliente, dgContas, lbTotal, btnReceber, btnFechar})
        AcceptButton = btnPesquisar
        CancelButton = btnFechar
        dgContas.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = COL_RECEBER, .HeaderText = "Receber", .FillWeight = 40})
        For Each coluna In {"Venda", "Parcela", "Vencimento", "Forma", "Valor"}
            dgContas.Columns.Add(coluna, coluna)
            dgContas.Columns(coluna).ReadOnly = True
        Next
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Dim parametros As New Dictionary(Of String, Object) From {{"@nome", "%" & txtCliente.Text.Trim & "%"}}
        cbCliente.DataSource = ControleFactory(Of Cliente).GetServer.BuscarAlternativo("RazaoSocial LIKE @nome OR NomeFantasia LIKE @nome", parametros).OrderBy(Function(c) c.RazaoSocial).ToList()
        If cbCliente.Items.Count = 0 Then
            CarregarContas(Nothing)
            MessageBox.Show(Me, "Nenhum cliente encontrado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cbCliente_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCliente.SelectedIndexChanged
        CarregarContas(TryCast(cbCliente.SelectedItem, Cliente))
    End Sub

    ''' <summary>The installments of the client's sales still open (paid less than their value).</summary>
    Private Sub CarregarContas(cliente As Cliente)
        dgContas.Rows.Clear()
        mContas.Clear()
        If cliente IsNot Nothing Then
            Dim vendas = New HashSet(Of Integer)(ControleFactory(Of Pedido).GetServer.BuscarAlternativo("ClienteID = @cliente AND Cancelado = 0", New Dictionary(Of String, Object) From {{"@cliente", cliente.ID}}).Select(Function(p) p.ID))
            If vendas.Count > 0 Then
                Dim parametros = vendas.Select(Function(id, i) New KeyValuePair(Of String, Object)($"@v{i}", id)).ToDictionary(Function(p) p.Key, Function(p) p.Value)
                mContas = ControleFactory(Of ContasReceber).GetServer.BuscarAlternativo($"PedidoID IN ({String.Join(",", parametros.Keys)})", parametros).Where(Function(c) c.ValorPago < c.ValorParcela).OrderBy(Function(c) c.Vencimento).ToList()
            End If
        End If
        For Each conta In mContas
            dgContas.Rows.Add(False, conta.PedidoID, conta.Parcela, conta.Vencimento.ToShortDateString, conta.FormaPagamento, (conta.ValorParcela - conta.ValorPago).ToString("N2"))
        Next
        AtualizarTotal()
    End Sub

    Private Function ContasMarcadas() As List(Of ContasReceber)
        Return dgContas.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CBool(r.Cells(COL_RECEBER).Value)).Select(Function(r) mContas(r.Index)).ToList()
    End Function

    Private Sub AtualizarTotal()
        lbTotal.Text = $"Total: R$ {ContasMarcadas().Sum(Function(c) c.ValorParcela - c.ValorPago):N2}"
    End Sub

    Private Sub dgContas_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgContas.CurrentCellDirtyStateChanged
        If dgContas.IsCurrentCellDirty Then dgContas.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub dgContas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgContas.CellValueChanged
        AtualizarTotal()
    End Sub

    Private Sub btnReceber_Click(sender As Object, e As EventArgs) Handles btnReceber.Click
        Dim contas = ContasMarcadas()
        If contas.Count = 0 Then
            MessageBox.Show(Me, "Selecione as parcelas a receber", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim cliente = CType(cbCliente.SelectedItem, Cliente)
        Dim total As Decimal = contas.Sum(Function(c) c.ValorParcela - c.ValorPago)
        Try
            Cursor = Cursors.WaitCursor
            ImprimirComprovante(cliente, contas, total)
            Dim controle = ControleFactory(Of ContasReceber).GetServer
            For Each conta In contas
                conta.ValorPago = conta.ValorParcela
                controle.Atualizar(conta)
            Next
            ControleFactory(Of CaixaLancamento).GetServer.Inserir(New CaixaLancamento With {
                .Tipo = "ESPÉCIE",
                .Historico = $"RECEBIMENTO: {cliente.RazaoSocial}",
                .Data = Date.Today,
                .ValorEntrada = total,
                .Usuario = Sessao.VendedorLogado.ID,
                .LojaOrigem = Sessao.VendedorLogado.Loja,
                .Turno = Sessao.VendedorLogado.Turno,
                .SerieECF = MireriaConfig.PAF_ECF_NumeroFabricacao})
            Inicializar.Alerta.AlertaManager.Instance.AtualizarCaixa(total)
            ValorEspecieAcumulado.Adicionar(total)
            Util.Auditoria.Lancar($"Recebeu R$ {total:0.00} do cliente {cliente.RazaoSocial}", Sessao.VendedorLogado?.Nome)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
        CarregarContas(cliente)
    End Sub

    Private Sub ImprimirComprovante(cliente As Cliente, contas As List(Of ContasReceber), total As Decimal)
        Dim quebra As String = If(MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado, String.Empty, vbCrLf)
        Dim linhas As New List(Of String) From {"COMPROVANTE DE RECEBIMENTO", $"Cliente: {cliente.RazaoSocial}", $"Data: {Now:dd/MM/yyyy HH:mm}", New String("-"c, 40)}
        For Each conta In contas
            linhas.Add($"Venda {conta.PedidoID} parc. {conta.Parcela} venc. {conta.Vencimento:dd/MM/yyyy} {conta.ValorParcela - conta.ValorPago:N2}")
        Next
        linhas.Add(New String("-"c, 40))
        linhas.Add($"TOTAL RECEBIDO: R$ {total:N2}")
        ECF.GetInstancia.AbrirGerencial()
        For Each texto In linhas
            ECF.GetInstancia.ImprimirLinhaRelatorio(texto & quebra, True, TipoRelatorio.Gerencial, FonteECF.TipoFonte.Padrao)
        Next
        ECF.GetInstancia.FecharRelatorio(TipoRelatorio.Gerencial)
    End Sub

End Class

Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.ApiManager.Controller
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.Tipos

Namespace Visao.Impressao
''' <summary>
''' The partial cash report (Caixa Parcial): the sales of a day by form of payment, the sangrias and
''' suprimentos, and the cash expected in the drawer, printed by the fiscal printer as a managerial
''' report while the register stays open.
''' </summary>
Public Class CaixaParcial

    ''' <summary>The register open on the online back office (IntegrarRegistroCaixa), Nothing elsewhere.</summary>
    Private Shared mCaixaIntegrado As CaixaRegistro

    ''' <summary>
    ''' The operator's open register in the logged store, the one opened last when there are
    ''' several; Nothing when none is open.
    ''' </summary>
    Public Shared Function GetCaixaAtual() As CaixaRegistro
        Dim parametros As New Dictionary(Of String, Object) From {
            {"@loja", Util.Sessao.VendedorLogado.Loja},
            {"@operador", Util.Sessao.VendedorLogado.ID}}
        Dim abertos = ControleFactory(Of CaixaRegistro).GetServer.BuscarAlternativo("LojaOrigem = @loja AND Operador = @operador AND Fechado = 0", parametros)
        Return abertos.OrderByDescending(Function(c) c.DataAbertura).FirstOrDefault()
    End Function

    ''' <summary>
    ''' With the online back office the register lives on its API: the open one is fetched from it.
    ''' Other servers hold it in their database (GetCaixaAtual).
    ''' </summary>
    Public Shared Sub IntegrarRegistroCaixa()
        If MireriaConfig.ServidorTipo <> Enuns.TipoServidor.Alrarel_ONLINE Then Return
        Try
            mCaixaIntegrado = ApiManagerController.FinanceiroCaixaAberto()?.OrderByDescending(Function(c) c.DataAbertura).FirstOrDefault()
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

    ''' <summary>The register open now, Nothing when none is (or it cannot be read).</summary>
    Public Shared Function GetCaixaRegistroAberto() As CaixaRegistro
        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.Alrarel_ONLINE Then Return mCaixaIntegrado
        Try
            Return GetCaixaAtual()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Prints the day's partial cash of a turn (all turns when empty) and an operator (all when 0).
    ''' frmLoad shows the progress and is closed at the end.
    ''' </summary>
    Friend Shared Sub ImprimirCaixaParcial(data As Date, turno As String, operadorId As Long, operadorNome As String, frmLoad As frmCaixaFuncoesMessageBox)
        Try
            Dim totais As New List(Of KeyValuePair(Of String, Decimal))
            Dim sangrias, suprimentos As Decimal
            ' The cash entries of other kinds (receivables, gift cards...), each under its kind.
            Dim outrosLancamentos As New List(Of KeyValuePair(Of String, Decimal))
            If MireriaConfig.ServidorTipo = Enuns.TipoServidor.Alrarel_ONLINE Then
                Dim caixaId As Long = If(mCaixaIntegrado Is Nothing, 0, mCaixaIntegrado.IntegracaoId)
                For Each l In ApiManagerController.Totalizador(caixaId, operadorId, turno, data.Date, data.Date)
                    Select Case l.Origem
                        Case EnumCaixaLancamentoOrigem.SANGRIA : sangrias += l.ValorSaida
                        Case EnumCaixaLancamentoOrigem.SUPRIMENTO : suprimentos += l.ValorEntrada
                        Case EnumCaixaLancamentoOrigem.VENDA
                            For Each p In l.FormasPagamento
                                totais.Add(New KeyValuePair(Of String, Decimal)(p.Descricao, p.ValorPago))
                            Next
                    End Select
                Next
            Else
                Dim filtro As String = "DataVenda = @data AND Cancelado = 0 AND PreVenda = 0"
                Dim parametros As New Dictionary(Of String, Object) From {{"@data", data.Date}}
                Dim filtroCaixa As String = "Data = @data"
                If Not String.IsNullOrEmpty(turno) Then
                    filtro &= " AND Turno = @turno"
                    filtroCaixa &= " AND Turno = @turno"
                    parametros.Add("@turno", turno)
                End If
                If operadorId > 0 Then
                    filtro &= " AND UsuarioCaixaCod = @operador"
                    filtroCaixa &= " AND Usuario = @operador"
                    parametros.Add("@operador", operadorId)
                End If
                Dim vendas = ControleFactory(Of Pedido).GetServer.BuscarAlternativo(filtro, parametros)
                Dim pedidos = New HashSet(Of Integer)(vendas.Select(Function(p) p.ID))
                Dim pagamentos = ControleFactory(Of Pagamento).GetServer.BuscarAlternativo("DataVenda = @data", New Dictionary(Of String, Object) From {{"@data", data.Date}})
                For Each p In pagamentos.Where(Function(x) pedidos.Contains(x.PedidoID))
                    totais.Add(New KeyValuePair(Of String, Decimal)(p.Descricao, p.ValorPago))
                Next
                ' The change went back out of the drawer's cash.
                Dim troco = vendas.Sum(Function(p) p.Troco)
                If troco <> 0 Then totais.Add(New KeyValuePair(Of String, Decimal)("ESPÉCIE", -troco))
                For Each l In ControleFactory(Of CaixaLancamento).GetServer.BuscarAlternativo(filtroCaixa, parametros)
                    ' The entry's kind heads its history ("SANGRIA: motivo", "RECEBIMENTO: cliente").
                    Dim tipo = If(l.Historico, String.Empty).Split(":"c)(0).Trim()
                    If tipo = "SANGRIA" Then
                        sangrias += l.ValorSaida
                    ElseIf tipo = "SUPRIMENTO" Then
                        suprimentos += l.ValorEntrada
                    Else
                        outrosLancamentos.Add(New KeyValuePair(Of String, Decimal)(tipo, l.ValorEntrada - l.ValorSaida))
                    End If
                Next
            End If

            SetStatus(frmLoad, "Imprimindo...")
            Dim porForma = totais.GroupBy(Function(t) t.Key).Select(Function(g) New KeyValuePair(Of String, Decimal)(g.Key, g.Sum(Function(t) t.Value))).ToList()
            Dim especie As Decimal = porForma.Where(Function(f) f.Key = "ESPÉCIE").Sum(Function(f) f.Value)

            Dim linhas As New List(Of String) From {
                "CAIXA PARCIAL",
                $"Data: {data:dd/MM/yyyy}   Turno: {If(String.IsNullOrEmpty(turno), "TODOS", turno)}",
                $"Operador: {If(String.IsNullOrEmpty(operadorNome), "TODOS", operadorNome)}",
                $"Emitido em: {Now:dd/MM/yyyy HH:mm}",
                New String("-"c, 40)}
            For Each forma In porForma
                linhas.Add(Linha(forma.Key, forma.Value))
            Next
            linhas.Add(Linha("TOTAL VENDAS", porForma.Sum(Function(f) f.Value)))
            linhas.Add(New String("-"c, 40))
            linhas.Add(Linha("SUPRIMENTOS", suprimentos))
            For Each lancamento In outrosLancamentos.GroupBy(Function(l) l.Key)
                linhas.Add(Linha(lancamento.Key, lancamento.Sum(Function(l) l.Value)))
            Next
            linhas.Add(Linha("SANGRIAS", sangrias))
            linhas.Add(Linha("ESPÉCIE EM CAIXA", especie + suprimentos + outrosLancamentos.Sum(Function(l) l.Value) - sangrias))

            ' ECF printers take an explicit line break; the NFC-e/SAT printers take the text alone.
            Dim quebra As String = If(MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado, String.Empty, vbCrLf)
            ECF.GetInstancia.AbrirGerencial()
            For Each texto In linhas
                ECF.GetInstancia.ImprimirLinhaRelatorio(texto & quebra, True, TipoRelatorio.Gerencial, FonteECF.TipoFonte.Padrao)
            Next
            ECF.GetInstancia.FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If frmLoad IsNot Nothing AndAlso Not frmLoad.IsDisposed Then frmLoad.BeginInvoke(Sub() frmLoad.Close())
        End Try
    End Sub

    Private Shared Function Linha(descricao As String, valor As Decimal) As String
        Dim v As String = valor.ToString("N2")
        Return descricao.PadRight(40 - v.Length - 1).Substring(0, 40 - v.Length - 1) & " " & v
    End Function

    Private Shared Sub SetStatus(frmLoad As frmCaixaFuncoesMessageBox, texto As String)
        If frmLoad Is Nothing OrElse frmLoad.IsDisposed Then Return
        frmLoad.BeginInvoke(Sub() frmLoad.lblStatus.Text = texto)
    End Sub

End Class
End Namespace

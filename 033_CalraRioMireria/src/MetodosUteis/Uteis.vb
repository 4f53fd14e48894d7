' Shared helpers for the point-of-sale screens. They format numeric text in a control, turn an
' order's payments into SAT payment entries through one lazily created payment-form controller,
' pick the merchandise table by fiscal-memory version, and apply a per-store grid price to a
' merchandise item. Option Compare Text makes every string comparison below case-insensitive,
' including "CHEQUE À VISTA", "ativada" and "padrao".
Option Compare Text

Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports SAT.Api.Models
Imports SAT.Api.Controller

Namespace MetodosUteis
Public Class Uteis

    ''' <summary>
    ''' Cached controller shared by all callers; only GetControleFormaPagamento creates it, on first
    ''' use, against the local connection.
    ''' </summary>
    Private Shared mControleFormaPagamento As ControleFormaPagamento


    ''' <summary>
    ''' Empty text or a lone comma becomes 0. Any other text goes through VB's implicit
    ''' string-to-Double conversion, which raises an exception when the text is not a number. The
    ''' result is rewritten with two decimals and group separators, e.g. "1234,5" becomes "1.234,50"
    ''' under a comma-decimal culture.
    ''' </summary>
    Public Shared Sub FormatarValorNumerico(txtNomeControle As Control)
        Dim valor As Double

        If txtNomeControle.Text = String.Empty Then
            valor = 0
        ElseIf txtNomeControle.Text = "," Then
            valor = 0
        Else
            valor = txtNomeControle.Text
        End If

        txtNomeControle.Text = String.Format("{0:N2}", valor)


    End Sub

    Private Shared Function GetControleFormaPagamento() As ControleFormaPagamento
        If IsNothing(mControleFormaPagamento) Then
            mControleFormaPagamento = New ControleFormaPagamento(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Local))
            mControleFormaPagamento.Local = Enuns.TipoLocal.Local
            mControleFormaPagamento.Servidor = MireriaConfig.ServidorTipo
        End If
        Return mControleFormaPagamento
    End Function

    Public Shared Function GetPagamentosImpressao(mPedido As Pedido) As SATReqVenda_Pagamentos()

        ' Returns Nothing, not an empty array, when the order has no payment list.
        If IsNothing(mPedido.Pagamentos) Then Return Nothing

        ' One entry per payment, filled in the list's order by the cont index.
        Dim pag(0 To mPedido.Pagamentos.Count - 1) As SATReqVenda_Pagamentos

        Dim cont As Integer = 0
        For Each mPagamento In mPedido.Pagamentos

            ' A payment description that matches no registered payment form leaves the code empty.
            Dim mFormaPagamento = GetControleFormaPagamento.BuscarByField("Descricao", mPagamento.Descricao).FirstOrDefault

            Dim meiodepagamento = mFormaPagamento?.NFCe_tPag
            ' A payment form whose NFC-e code is missing or "0" falls back to "02" only for a
            ' cheque; every other description keeps its value.
            If String.IsNullOrEmpty(meiodepagamento) Or meiodepagamento = "0" Then
                If mPagamento.Descricao = "CHEQUE À VISTA" Then
                    meiodepagamento = "02"
                End If
            End If

            ' CType reads the code string as a number, so "02" becomes enum value 2.
            pag(cont) = New SATReqVenda_Pagamentos() With {.MeioDePagamento = CType(meiodepagamento, Enum_SAT_MeioPagamento), .ValorPagamento = mPagamento.ValorPago}

            cont = cont + 1
        Next

        Return pag
    End Function

    Friend Shared Function GetNomeTabelaMercadorias() As String
        Dim nomeTabela As String = "A_CAIXA_MERCADORIAS_TRIBUTACAO"
        ' Fiscal-memory versions 0 and 1 use the older table without tax columns.
        If MireriaConfig.VersaoMemoriaFiscal <= 1 Then
            nomeTabela = "A_CAIXA_MERCADORIAS"
        End If
        Return nomeTabela
    End Function

    Friend Shared Function ExistemMercadoriasCadastradas() As Boolean
        Try
            ' Any failure, such as a missing table or an unreachable database, makes the method
            ' report no merchandise.
            Dim driver As New Global.Mireria.DataManager.Driver.Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)

            Dim nomeTabela = GetNomeTabelaMercadorias()
            Dim numRegistros As Integer = driver.GetDataTable($"SELECT Count(ID) AS ContRegistros FROM {nomeTabela}").Rows(0).Item(0)

            If numRegistros > 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the module is on, when the store says "ativada", or when the store says "padrao"
    ''' and the general configuration enables it; a cache with no configuration row (the back
    ''' office's modes) reads as the default one.
    ''' </summary>
    Public Shared Function PrecoPorGrade() As Boolean
        Dim config As ConfiguracaoGeral = If(ControleFactory(Of ConfiguracaoGeral).GetLocal.BuscarTodos.FirstOrDefault, New ConfiguracaoGeral)
        Dim empresaConfig As String = Util.Sessao.EmpresaLogada.tabela_preco_empresa
        ' With the store set to "padrao", the general configuration's flag decides.
        Return (MireriaConfig.Modulos_PrecoPorGrade Or empresaConfig = "ativada") Or (empresaConfig = "padrao" And config.tabela_preco_empresa)
    End Function

    ''' <summary>
    ''' The lookup key is the code formatted with the quantity by Balanca.FormatarCodigo, with
    ''' single quotes doubled, plus the logged-in seller's store. The first matching row's
    ''' PrecoGrade overwrites PrecoVenda. With no match the price is left unchanged.
    ''' </summary>
    Public Shared Sub BuscarPrecoGrade(ByRef mercadoria As Mercadoria, codigo As String, quantidade As String)
        If mercadoria Is Nothing Then Exit Sub
        Dim campoCodigo As String = "[mercadoriaCodigo]"
        Dim where As String = $"{campoCodigo}='{Replace(CalraRio.Mireria.Bar.Util.Balanca.FormatarCodigo(codigo, CDec(quantidade)), "'", "''")}' AND {"[loja]"}='{Util.Sessao.VendedorLogado.Loja}'"

        Dim mercadoriaLoja = ControleFactory(Of MercadoriaLoja).GetLocal.BuscarByWhere(where)
        If mercadoriaLoja.Count > 0 Then
            campoCodigo = "ID"
            mercadoria.PrecoVenda = mercadoriaLoja(0).PrecoGrade
        End If
    End Sub
End Class
End Namespace

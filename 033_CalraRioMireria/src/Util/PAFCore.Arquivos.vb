Imports System.IO
Imports System.Text
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Modelos.PAF
Imports Mireria.Configuracao
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloPAF
Imports Mireria.DataManager.Util

Namespace Util
 Partial Public Class PAFCore

    ''' <summary>
    ''' The sale being cancelled, set by the sale screens before the coupon is cancelled so its
    ''' audit entry names the right sale; LancarAuditoriaCancelamento clears it.
    ''' </summary>
    Public Shared Property PedidoCancelamentoAuditoria As Pedido

    ''' <summary>
    ''' Concomitant issuing of documents; switched off while a D-1 sale is keyed in.
    ''' </summary>
    Public Shared Property AtivarConcomitancia As Boolean = True

    ''' <summary>The pre-sale being printed when EmitirCancelarPreVenda failed.</summary>
    Public Property CodigoVendaErro As Long

    ''' <summary>
    ''' Writes the file, then signs it (EAD) as every PAF-ECF file is.
    ''' </summary>
    Private Shared Sub GravarArquivoAssinado(dados As String, arquivo As String)
        Directory.CreateDirectory(Path.GetDirectoryName(arquivo))
        GravarArquivo(dados, arquivo, False)
        EAD.AssinaturaEAD.AssinarArquivo(arquivo)
    End Sub

    ''' <summary>
    ''' The PAF-ECF records file: the R01 header and the R02 to R07 records of the period for the
    ''' printer ecf (this till's printer when empty).
    ''' </summary>
    Private Sub RegistroGravarArquivo(dataInicial As Date, dataFinal As Date, ecf As String, arquivo As String)
        If String.IsNullOrEmpty(ecf) Then ecf = MireriaConfig.PAF_ECF_NumeroFabricacao
        Dim dados = RegistroGetR01(arquivo, dataInicial, dataFinal) & RegistrosGetR(arquivo, ecf, dataInicial, dataFinal)
        GravarArquivoAssinado(dados.TrimEnd(ControlChars.Cr, ControlChars.Lf), arquivo)
    End Sub

    ''' <summary>
    ''' The Sintegra file the printer writes from its memory (PAF_PastaSintegra\SAIDAS_SIN.txt),
    ''' signed; answers its path.
    ''' </summary>
    Private Function GerarArquivoSintegraAssinado(dataInicial As Date, dataFinal As Date) As String
        ECF.GetInstancia.EmitirSintegra(dataInicial, dataFinal)
        Dim arquivo = Path.Combine(MireriaConfig.PAF_PastaSintegra, "SAIDAS_SIN.txt")
        EAD.AssinaturaEAD.AssinarArquivo(arquivo)
        Return arquivo
    End Function

    ''' <summary>
    ''' Marks the R04 and R05 records of a cancelled coupon as cancelled, and their PAFECF_MD5 Dados
    ''' too (it ends with IndicadorCancelamento), so the records file doesn't take them as altered.
    ''' </summary>
    Public Sub RegistroCancelarRegistros(coo As String, serieECF As String)
        Dim driver As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
        For Each tabela In {"PAFECF_R04", "PAFECF_R05"}
            Dim cmd = driver.CreateCommand()
            cmd.CommandText = $"UPDATE {tabela} SET IndicadorCancelamento = 'S' WHERE COO = @coo AND NumeroFabricacao = @serie"
            AdicionarParametros(cmd, New Dictionary(Of String, Object) From {{"@coo", coo}, {"@serie", serieECF}})
            driver.ExecuteNoQuery(cmd)
            cmd = driver.CreateCommand()
            cmd.CommandText = $"UPDATE PAFECF_MD5 SET Dados = CONCAT(LEFT(Dados, CHAR_LENGTH(Dados) - 1), 'S') WHERE R = @r AND ID IN (SELECT ID FROM {tabela} WHERE COO = @coo AND NumeroFabricacao = @serie)"
            AdicionarParametros(cmd, New Dictionary(Of String, Object) From {{"@r", tabela.Substring(7)}, {"@coo", coo}, {"@serie", serieECF}})
            driver.ExecuteNoQuery(cmd)
        Next
    End Sub

    ''' <summary>
    ''' The stock file (PAF_PastaDemaisArquivos\Estoque.txt): code, description, unit and stock of
    ''' each product, of those whose description holds filtro when one is given.
    ''' </summary>
    Public Sub GerarArquivoEstoque(filtro As String)
        Dim dados As New StringBuilder
        For Each m In ControleFactory(Of Mercadoria).GetLocal().BuscarTodos().OrderBy(Function(f) f.ID)
            If Not String.IsNullOrEmpty(filtro) AndAlso (m.Descricao Is Nothing OrElse m.Descricao.IndexOf(filtro, StringComparison.CurrentCultureIgnoreCase) < 0) Then Continue For
            dados.AppendLine(String.Join("|", m.ID, m.Descricao, m.Unidade, m.Estoque.ToString("0.000")))
        Next
        GravarArquivoAssinado(dados.ToString.TrimEnd(ControlChars.Cr, ControlChars.Lf), Path.Combine(MireriaConfig.PAF_PastaDemaisArquivos, "Estoque.txt"))
    End Sub

    ''' <summary>
    ''' The price table file (PAF_PastaDemaisArquivos\TABELA_&lt;nomeTabela&gt;.txt): code,
    ''' description, unit and the price of table nomeTabela (Padrao, A, B or C) of each product.
    ''' </summary>
    Public Sub GerarArquivoTabela(tabela As String, nomeTabela As String)
        Dim dados As New StringBuilder
        For Each m In ControleFactory(Of Mercadoria).GetLocal().BuscarTodos().OrderBy(Function(f) f.ID)
            Dim preco As Decimal
            Select Case nomeTabela
                Case "A" : preco = m.PrecoA
                Case "B" : preco = m.PrecoB
                Case "C" : preco = m.PrecoC
                Case Else : preco = m.PrecoVenda
            End Select
            dados.AppendLine(String.Join("|", m.ID, m.Descricao, m.Unidade, preco.ToString("0.00")))
        Next
        GravarArquivoAssinado(dados.ToString.TrimEnd(ControlChars.Cr, ControlChars.Lf), Path.Combine(MireriaConfig.PAF_PastaDemaisArquivos, $"TABELA_{nomeTabela}.txt"))
    End Sub

    ''' <summary>
    ''' The production index table (PAF_PastaDemaisArquivos\TABELA_INDICE_PRODUCAO.txt): each
    ''' product made of others, followed by each component with the quantity one unit takes.
    ''' </summary>
    Public Shared Sub GerarTabelaIndiceProducao()
        Dim mercadorias = ControleFactory(Of Mercadoria).GetLocal().BuscarTodos().ToDictionary(Function(f) f.ID)
        Dim dados As New StringBuilder
        For Each produto In ControleFactory(Of MercadoriaComposicao).GetLocal().BuscarTodos().GroupBy(Function(f) f.MercadoriaID).OrderBy(Function(g) g.Key)
            Dim m As Mercadoria = Nothing
            mercadorias.TryGetValue(produto.Key, m)
            dados.AppendLine(String.Join("|", "P", produto.Key, If(m Is Nothing, String.Empty, m.Descricao), If(m Is Nothing, String.Empty, m.Unidade)))
            For Each componente In produto
                Dim c As Mercadoria = Nothing
                mercadorias.TryGetValue(componente.MercadoriaComposicaoID, c)
                dados.AppendLine(String.Join("|", "I", componente.MercadoriaComposicaoID, If(c Is Nothing, String.Empty, c.Descricao), If(c Is Nothing, String.Empty, c.Unidade), componente.Quantidade.ToString("0.000")))
            Next
        Next
        GravarArquivoAssinado(dados.ToString.TrimEnd(ControlChars.Cr, ControlChars.Lf), Path.Combine(MireriaConfig.PAF_PastaDemaisArquivos, "TABELA_INDICE_PRODUCAO.txt"))
    End Sub

    ''' <summary>
    ''' The DAVs issued in the period, as report lines for ECF.EmitirDAVGerencial: a header, then
    ''' one line per DAV (number, date, value); lista holds only the header when there is none.
    ''' </summary>
    Public Sub DAVGetDadosRelatorio(dataInicial As Date, dataFinal As Date, tipo As String, lista As ArrayList)
        lista.Add($"{tipo} {dataInicial:dd/MM/yyyy} A {dataFinal:dd/MM/yyyy}" & vbCrLf & "NUMERO      DATA             VALOR")
        Dim pedidos = ControleFactory(Of Pedido).GetLocal().BuscarAlternativo("TemDav = @dav AND DataVenda >= @inicio AND DataVenda < @fim",
                                                                              New Dictionary(Of String, Object) From {{"@dav", True}, {"@inicio", dataInicial.Date}, {"@fim", dataFinal.Date.AddDays(1)}})
        For Each pedido In pedidos.OrderBy(Function(f) f.NumeroDav)
            lista.Add(pedido.NumeroDav.ToString("0000000000") & "  " & pedido.DataVenda.ToString("dd/MM/yyyy") & "  " & pedido.ValorTotal.ToString("0.00").PadLeft(12))
        Next
    End Sub

    ''' <summary>
    ''' The bar's sales still open: the tables not closed, with a value unless comVazias.
    ''' </summary>
    Public Function BarRestauranteGetVendasPendentes(comVazias As Boolean) As List(Of Mesa)
        Dim controle As New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Transacao)) With {
            .Servidor = MireriaConfig.BAR_TipoBanco, .Local = Enuns.TipoLocal.Transacao}
        Return controle.BuscarTodos().Where(Function(m) FilterByMesaAberta(m) AndAlso (comVazias OrElse m.ValorTotal > 0D)).ToList
    End Function

    ''' <summary>
    ''' Prints, as the "transfers between tables" management report, the items open tables received
    ''' from other tables, and records it (R06) as ImprimirMesasAbertas does.
    ''' </summary>
    Public Sub ImprimirTransfenciasMesas()
        Dim controle As New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Transacao)) With {
            .Servidor = MireriaConfig.BAR_TipoBanco, .Local = Enuns.TipoLocal.Transacao}
        Dim mesas = controle.BuscarTodos().Where(AddressOf FilterByMesaTransferida).ToList

        ECF.GetInstancia().AbrirGerencial(Tipos.Gerenciais.TransferenciaEntreMesas)
        ECF.GetInstancia().ImprimirLinhaRelatorio(vbCrLf & "MESA  ORIGEM  DESCRICAO              QTD" & vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
        For Each mesa In mesas
            For Each item In mesa.Itens.Where(AddressOf FilterByItemTransferido)
                Dim descricao = Strings.Left(If(item.Descricao, String.Empty), 22)
                ECF.GetInstancia().ImprimirLinhaRelatorio(CStr(mesa.ID).PadRight(6) & CStr(item.NumeroMesaOrigem).PadRight(8) & descricao.PadRight(23) & item.QuantidadeVendida.ToString & vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next
        Next
        ECF.GetInstancia().FecharRelatorio(Tipos.TipoRelatorio.Gerencial)

        Dim r06 As New R06
        r06.COO = ECF.GetInstancia().NumeroCupom
        r06.GNF = Integer.Parse(ECF.GetInstancia().GNF).ToString("000000")
        r06.GRG = Integer.Parse(ECF.GetInstancia().GRG).ToString("000000")
        r06.CDC = "0000"
        r06.Denominacao = Docs.TipoDocumentos.RG.ToString
        r06.DataFinalEmissao = ECF.GetInstancia().DataEmissaoRodape.ToString("yyyyMMdd")
        r06.HoraFinalEmissao = ECF.GetInstancia().HoraEmissaoRodape
        r06.DataReferencia = ECF.GetInstancia().DataMovimento
        r06.NumeroFabricacao = ECF.GetInstancia().NumeroFabricacao
        r06.MFAdicional = ECF.GetInstancia().MFAdicional
        r06.ModeloECF = ECF.GetInstancia().ModeloECF
        r06.NumeroUsuario = ECF.GetInstancia.NumeroUsuario.ToString("00")
        r06.LojaOrigem = Sessao.EmpresaLogada.Nome
        GetInstancia.SalvarRegistroR06(r06)
    End Sub

 End Class
End Namespace

Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.TEF.Exceptions
Imports CalraRio.Mireria.TEF
Imports TefDiscadoHost
Imports TefUtil = CalraRio.Mireria.TEF.Util
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' TEF discado through the program's TEF.TEFDiscado (TEFGenerico, TEFDiscadoTD): the intpos.001
''' requests go to the manager program's stand-in (stubs/TefDiscadoHost) in the TEF_TDREQ/TEF_TDRESP
''' folders, and the receipts to the fiscal printer's stand-in (stubs/BemaFI32, what it prints lands
''' in ECF_STANDIN_ARQUIVO). The till has that ECF printer (NFC-e off), so the TEF locks the keyboard
''' (user32's BlockInput, stubs/user32) while it talks to the manager. TEF.Util's interactive TEF goes
''' to SiTef's client library stand-in (stubs/CliSiTef). In the ECF collection: the printer, the TEF
''' handlers and their pending transactions are one per process.
''' </summary>
<Collection("ECF")>
Public Class TefTests
    Implements IDisposable

    Private ReadOnly mPasta As String = Path.Combine(Path.GetTempPath(), "tef033-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mImpresso As String = Path.GetTempFileName()
    Private mGerenciador As GerenciadorPadrao

    Shared Sub New()
        ' The settings file goes where InicioTests points it, whichever class runs first.
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(InicioTests).TypeHandle)
    End Sub

    Public Sub New()
        Environment.SetEnvironmentVariable("ECF_STANDIN_ARQUIVO", mImpresso)
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
        ECF.SetInstancia()
        ECF.GetInstancia()
        MireriaConfig.HabilitarPAFECF = False
        MireriaConfig.TEF_Interativo_Ativado = False
        MireriaConfig.TEF_TipoVia = Global.Mireria.Configuracao.Fiscal.Tipos.TEF.TipoViaTEF.Completa
        MireriaConfig.TEF_FormaVinculadaCartao = "CARTAO"
        MireriaConfig.TEF_TDREQ = Path.Combine(mPasta, "req")
        MireriaConfig.TEF_TDRESP = Path.Combine(mPasta, "resp")
        Directory.CreateDirectory(MireriaConfig.TEF_TDREQ)
        Directory.CreateDirectory(MireriaConfig.TEF_TDRESP)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mGerenciador?.Dispose()
        MireriaConfig.TEF_Interativo_Ativado = False
        TefUtil.SetCloseApi()
        File.Delete(mImpresso)
    End Sub

    Private Sub IniciarGerenciador()
        mGerenciador = New GerenciadorPadrao(MireriaConfig.TEF_TDREQ, MireriaConfig.TEF_TDRESP)
    End Sub

    <Fact>
    Public Sub RecebimentoNoCartaoAprovadoConfirmadoEComprovantesImpressos()
        IniciarGerenciador()
        Dim cartao As New Cartao With {.Bandeira = "VISA", .Valor = "12,50"}
        Dim transacao As New TransacaoTD

        TEFDiscado.GetInstancia().ImprimirRecebimento(cartao, transacao)

        Assert.Equal("0", transacao.Status)
        Assert.Equal("CRT", transacao.Header)
        Assert.Equal(12.5D, transacao.Valor)
        Assert.Equal("CARTAO", transacao.FormaPagamento)
        Assert.Equal("REDE STAND-IN", transacao.Rede)
        Assert.False(String.IsNullOrEmpty(transacao.CodigoAutorizacao))
        Dim requisicoes = mGerenciador.Requisicoes
        Dim venda = requisicoes.Single(Function(r) r("000-000") = "CRT")
        Assert.Equal("000000001250", venda("003-000"))
        ' Confirmed once the receipts are out, by network and NSU.
        Dim confirmacao = requisicoes.Single(Function(r) r("000-000") = "CNF")
        Assert.Equal(transacao.NSU, confirmacao("012-000"))
        Assert.Equal("REDE STAND-IN", confirmacao("010-000"))
        Assert.True(requisicoes.IndexOf(venda) < requisicoes.IndexOf(confirmacao))
        ' Both copies in one management report on the ECF, the store's after the cut.
        Dim impresso = File.ReadAllText(mImpresso)
        Assert.Single(impresso.Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("RELATORIO GERENCIAL")))
        Dim corte = impresso.IndexOf("CORTE")
        Assert.InRange(impresso.IndexOf("VALOR R$ 12,50"), 0, corte)
        Assert.InRange(impresso.IndexOf("VIA CLIENTE"), 0, corte)
        Assert.True(impresso.IndexOf("VIA ESTABELECIMENTO") > corte)
        Assert.Contains("NSU: " & transacao.NSU, impresso.Substring(corte))
        Assert.Contains("RELATORIO FECHADO", impresso)
    End Sub

    <Fact>
    Public Sub AdministrativoImprimeOResumoEConfirma()
        IniciarGerenciador()

        TEFDiscado.GetInstancia().IniciarAdministrativo("REDE STAND-IN")

        Dim operacoes = mGerenciador.Requisicoes.Select(Function(r) r("000-000")).Where(Function(o) o <> "ATV").ToList()
        Assert.Equal({"ADM", "CNF"}, operacoes)
        Dim impresso = File.ReadAllText(mImpresso)
        Assert.Contains("RESUMO DE VENDAS", impresso)
        Assert.Contains("VENDAS: 0", impresso)
    End Sub

    <Fact>
    Public Sub AdministrativoNaViaDiferenciadaImprimeAsViasConfiguradas()
        IniciarGerenciador()
        Dim vias = MireriaConfig.TEF_QTD_VIAS
        MireriaConfig.TEF_TipoVia = Global.Mireria.Configuracao.Fiscal.Tipos.TEF.TipoViaTEF.Diferenciada
        MireriaConfig.TEF_QTD_VIAS = 1
        Try
            TEFDiscado.GetInstancia().IniciarAdministrativo("REDE STAND-IN")
        Finally
            MireriaConfig.TEF_QTD_VIAS = vias
        End Try

        Assert.Contains("RESUMO DE VENDAS", File.ReadAllText(mImpresso))
    End Sub

    ''' <summary>
    ''' A card payment through the TEF the settings name (interactive, SiTef) as the table advance
    ''' makes it: TEF.Util builds the SiTef API, the sale is typed into its window, then confirmed,
    ''' finished and its receipt printed by TEF.Util on the ECF.
    ''' </summary>
    <Fact>
    Public Sub VendaNoTefInterativoPeloSiTefDasConfiguracoes()
        MireriaConfig.BAR_HabilitarSolicitarFechamento = False
        MireriaConfig.TEF_Interativo_Ativado = True
        MireriaConfig.TEF_InterativoTipo = "SITEF"
        MireriaConfig.TEF_SITEF_Endereco = "127.0.0.1"
        MireriaConfig.TEF_SITEF_Loja = "00000001"
        MireriaConfig.TEF_SITEF_Terminal = "SE000001"
        MireriaConfig.TEF_SITEF_BandeirasPersonalizadas = ""
        Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada = New Empresa With {.CNPJ = "11.222.333/0001-81"}
        TEFApi.Util.Backup.BackupWrapper.Pasta = Path.Combine(mPasta, "backup")
        TefUtil.SetCloseApi()

        Dim venda = ComJanelas(Function() TefUtil.GetTEFApi().Autorizar(18.4D), Digitar({"1", "4111111111111111"}))
        Dim transacao As TransacaoTD = TefUtil.ConverterTransacaoPaygoParaTransacaoTd(venda)
        Assert.Equal("0", transacao.Status)
        TefUtil.GetTEFApi().Confirmar(transacao)
        TefUtil.GetTEFApi().Finalizar()
        TefUtil.ImprimirTransacao(transacao, Tipos.TipoRelatorio.Gerencial)

        Assert.IsType(Of TEFApi.Api)(TefUtil.GetTEFApi())
        Assert.Equal(18.4D, transacao.Valor)
        Assert.Equal("VISA", transacao.Bandeira)
        Assert.False(TefUtil.GetTEFApi().ExistemTransacoesPendentes())
        Dim impresso = File.ReadAllText(mImpresso)
        Assert.Contains("VALOR R$ 18,40", impresso)
        Assert.Contains("NSU: " & transacao.NSU & " AUT: " & transacao.CodigoAutorizacao, impresso)
        Assert.Contains("RELATORIO FECHADO", impresso)
    End Sub

    <Fact>
    Public Sub GerenciadorParadoInterrompeAntesDaVenda()
        Dim cartao As New Cartao With {.Bandeira = "VISA", .Valor = "30,00"}

        Dim erro = Assert.Throws(Of TEFGerenciadorInativoException)(Sub() TEFDiscado.GetInstancia().ImprimirRecebimento(cartao, New TransacaoTD))

        Assert.Equal("Gerenciador padrão não está ativo.", erro.Message)
        ' Only the liveness check went out; no sale was asked for.
        Dim requisicao = File.ReadAllText(Path.Combine(MireriaConfig.TEF_TDREQ, "intpos.001"))
        Assert.Contains("000-000 = ATV", requisicao)
        Assert.DoesNotContain("CRT", requisicao)
    End Sub

End Class

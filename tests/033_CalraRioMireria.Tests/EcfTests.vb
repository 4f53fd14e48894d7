Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Fiscal
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' Coupons through the fiscal-printer facade ECF, on the driver the settings choose, against the
''' printers' stand-ins (stubs/BemaFI32, InterfaceEpsonNF, CONVECF, DLLG2, Daruma32, Darumaframework):
''' what each printed lands in the file ECF_STANDIN_ARQUIVO names (the restaurant printers print to
''' their port). One collection: the facade and the stand-ins keep one
''' printer per process.
''' </summary>
<Collection("ECF")>
Public Class EcfTests
    Implements IDisposable

    Private ReadOnly Arquivo As String = Path.GetTempFileName()

    Shared Sub New()
        ' The settings file goes where InicioTests points it, whichever class runs first.
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(InicioTests).TypeHandle)
    End Sub

    Public Sub New()
        Environment.SetEnvironmentVariable("ECF_STANDIN_ARQUIVO", Arquivo)
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.Vendas_ImprimirReferencia = False
        MireriaConfig.Vendas_ImprimirCodigoBarra = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        ' A coupon a failed test left open would refuse the next one.
        Try
            If ECF.GetInstancia().VerificarStatusCupomFiscalAberto() Then ECF.GetInstancia().CancelarCupom()
        Catch
        End Try
        File.Delete(Arquivo)
    End Sub

    Private Shared Function Usar(modelo As ModeloImpressora) As ECF
        MireriaConfig.TEF_ModeloImpressora = modelo
        ECF.SetInstancia()
        Return ECF.GetInstancia()
    End Function

    Private Shared Function Item(id As Integer, descricao As String, quantidade As Decimal, preco As Decimal, Optional aliquota As String = "F") As PedidoItem
        Return New PedidoItem With {
            .MercadoriaID = id, .DescricaoItem = descricao, .Quantidade = quantidade, .QuantidadeTruncada = quantidade,
            .Preco = preco, .PrecoCupomFiscal = preco,
            .Mercadoria = New Mercadoria With {.Descricao = descricao, .Unidade = "UN", .AliquotaCodigo = aliquota, .Referencia = "", .CodigoBarra = ""}}
    End Function

    ''' <summary>Two items (2 x 10.50 and 1.5 x 4.00: 27.00) paid with 30.00 in cash.</summary>
    Private Shared Sub VenderCupom(ecf As ECF)
        ecf.AbrirCupomFiscal()
        ecf.VenderItem(Item(1, "REFRIGERANTE", 2D, 10.5D), False)
        ecf.VenderItem(Item(2, "QUEIJO KG", 1.5D, 4D), False)
        ecf.IniciarFechamento(0D, 0D)
        ecf.EfetuarPagamento("Dinheiro", 30D)
        ecf.TerminarFechamento(New ArrayList From {"VOLTE SEMPRE"})
    End Sub

    ''' <summary>FiscNet on the emulated port (the facade opens the driver's channel).</summary>
    Private Shared Function UsarFiscNet() As ECF
        MireriaConfig.TEF_PortaImpressora = "EMUL"
        Return Usar(ModeloImpressora.FISCNET)
    End Function

    Private Function Impresso() As String
        Return File.ReadAllText(Arquivo)
    End Function

    <Fact>
    Public Sub CupomNaBematechFechaComOTotalDosItens()
        VenderCupom(Usar(ModeloImpressora.BEMATECH))

        Dim texto = Impresso()
        Assert.Contains("ITEM 001 1 REFRIGERANTE FF QTD=2.000 PRECO=10.50 TOTAL=21.00", texto)
        Assert.Contains("ITEM 002 2 QUEIJO KG FF QTD=1.500 PRECO=4.00 TOTAL=6.00", texto)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=27\.00 PAGO=30\.00 TROCO=3\.00", texto)
    End Sub

    <Fact>
    Public Sub CupomCanceladoNaBematechNaoFecha()
        Dim ecf = Usar(ModeloImpressora.BEMATECH)
        ecf.AbrirCupomFiscal()
        ecf.VenderItem(Item(1, "REFRIGERANTE", 1D, 10.5D), False)
        Assert.True(ecf.VerificarStatusCupomFiscalAberto())

        ecf.CancelarCupom()

        Assert.False(ecf.VerificarStatusCupomFiscalAberto())
        Assert.Matches("CUPOM CANCELADO COO=\d{6} CCF=\d{6} TOTAL=10\.50", Impresso())
        Assert.DoesNotContain("CUPOM FECHADO", Impresso())
    End Sub

    <Fact>
    Public Sub CupomNaEpsonPagaPelaFormaDaTabelaDaImpressora()
        VenderCupom(Usar(ModeloImpressora.EPSON))

        Dim texto = Impresso()
        Assert.Contains("PAGAMENTO 01 30.00", texto)
        Assert.Contains("MENSAGEM VOLTE SEMPRE", texto)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=27\.00 PAGO=30\.00 TROCO=3\.00", texto)
    End Sub

    <Fact>
    Public Sub CupomNaSwedaImprimeADescricaoLongaDoItem()
        VenderCupom(Usar(ModeloImpressora.SWEDA))

        Dim texto = Impresso()
        Assert.Contains("ITEM 002 2 QUEIJO KG FF QTD=1.500 PRECO=4.00 TOTAL=6.00", texto)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=27\.00 PAGO=30\.00 TROCO=3\.00", texto)
    End Sub

    <Fact>
    Public Sub ImpressoraDesligadaDaOErroDeComunicacaoDoDriver()
        Dim ecf = Usar(ModeloImpressora.BEMATECH)
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", "1")

        Dim erro = Assert.ThrowsAny(Of Exception)(Sub() ecf.AbrirCupomFiscal())

        Assert.Equal("Erro de comunicação com o ECF.", erro.Message)
        Assert.DoesNotContain("CUPOM ABERTO", Impresso())
    End Sub

    <Fact>
    Public Sub CupomNaFiscNetPassaPeloCanalDoDriver()
        Dim ecf = UsarFiscNet()

        VenderCupom(ecf)

        Assert.False(ecf.VerificarStatusCupomFiscalAberto())
        Dim texto = Impresso()
        Assert.Contains("ITEM 002 2 QUEIJO KG FF QTD=1.500 PRECO=4.00 TOTAL=6.00", texto)
        Assert.Contains("PAGAMENTO Dinheiro 30.00", texto)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=27\.00 PAGO=30\.00 TROCO=3\.00", texto)
    End Sub

    <Fact>
    Public Sub FiscNetRecusaFecharSemPagarComACircunstanciaDoECF()
        Dim ecf = UsarFiscNet()
        ecf.AbrirCupomFiscal()
        ecf.VenderItem(Item(1, "REFRIGERANTE", 2D, 10.5D, "FF"), False)
        ecf.EfetuarPagamento("Dinheiro", 20D)

        Dim erro = Assert.ThrowsAny(Of Exception)(Sub() ecf.TerminarFechamento(New ArrayList))

        Assert.Equal("Erro: Total nao pago", erro.Message)
        Assert.True(ecf.VerificarStatusCupomFiscalAberto())
        Assert.DoesNotContain("CUPOM FECHADO", Impresso())
    End Sub

    <Fact>
    Public Sub CupomNaDarumaFechaComOTotalDosItens()
        Dim ecf = Usar(ModeloImpressora.DARUMAFS600)

        VenderCupom(ecf)

        Dim texto = Impresso()
        Assert.Contains("ITEM 001 1 REFRIGERANTE FF QTD=2.000 PRECO=10.50 TOTAL=21.00", texto)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=27\.00 PAGO=30\.00 TROCO=3\.00", texto)
        Assert.False(ecf.VerificarStatusCupomFiscalAberto())
    End Sub

    <Fact>
    Public Sub DarumaRecusaCancelarItemInexistenteComOErroEstendido()
        Dim ecf = Usar(ModeloImpressora.DARUMAFS600)
        ecf.AbrirCupomFiscal()
        ecf.VenderItem(Item(1, "REFRIGERANTE", 1D, 10.5D), False)

        Dim erro = Assert.ThrowsAny(Of Exception)(Sub() ecf.CancelarItem(5))

        Assert.Equal("Item a cancelar não foi encontrado.", erro.Message)
        Assert.DoesNotContain("CANCELADO", Impresso())
    End Sub

    <Fact>
    Public Sub ContaNaImpressoraDeRestauranteDarumaSaiNaPorta()
        ' The Daruma framework prints to the port "COM" & TEF_PortaImpressora: here a file of that name.
        MireriaConfig.TEF_PortaImpressora = "97"
        Dim porta As String = Path.Combine(Directory.GetCurrentDirectory(), "COM97")
        File.WriteAllText(porta, String.Empty)
        Try
            Dim ecf = Usar(ModeloImpressora.RESTAURANTE_DARUMA)
            ecf.AbrirGerencial(Tipos.Gerenciais.ConferenciaMesa)
            ecf.ImprimirLinhaRelatorio("MESA 12" & vbCrLf)
            ecf.ImprimirLinhaRelatorio("2 REFRIGERANTE  21,00" & vbCrLf)
            ecf.ImprimirLinhaRelatorio("TOTAL           27,00" & vbCrLf)
            ecf.FecharRelatorio(Tipos.TipoRelatorio.Gerencial)

            Assert.Equal("MESA 12" & vbCrLf & "2 REFRIGERANTE  21,00" & vbCrLf & "TOTAL           27,00" & vbCrLf & vbCrLf & vbCrLf & vbCrLf, File.ReadAllText(porta))
        Finally
            File.Delete(porta)
        End Try
    End Sub

End Class

Imports System.Text
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports PrintManager.Excecao
Imports PrintManager.PrintManager
Imports SerialPortStandIn

''' <summary>
''' 021's printing through the entry class Impressao, the printer chosen by the settings, against
''' the stand-ins: a serial port (stubs/SerialPortStandIn, a pseudo-terminal named like the COM
''' port, in the current directory) and the printer libraries (stubs/InterfaceEpsonNF,
''' stubs/Darumaframework), which write to that port. Data in the MariaDB of .ci/run (mireria_test).
''' </summary>
Public Class ImpressaoTests

    Private Shared ReadOnly Pasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "mireria021-" & Guid.NewGuid().ToString("N"))

    Shared Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Pasta)
        ProvedorConfiguracao.PATH_COMPATIBILIDADEV1 = IO.Path.Combine(Pasta, "compartilhado", "mireria.xml")
    End Sub

    Public Sub New()
        MireriaConfig.ServidorTipo = TipoServidor.MySql
        MireriaConfig.BAR_TipoBanco = TipoServidor.MySql
        MireriaConfig.Mobilidade_Servidor = "127.0.0.1"
        MireriaConfig.Mobilidade_ServidorDatabase = "mireria_test"
        MireriaConfig.Mobilidade_ServidorUsuario = "mireria"
        MireriaConfig.Mobilidade_ServidorSenha = "mireria"
        SQLCreator.VersaoBanco = Versionamento.VersaoBanco.v90
        MireriaConfig.PMTipoImpressao = TipoImpressao.DLL
        MireriaConfig.PMImprimirCabecalho = True
        MireriaConfig.PMLogo = String.Empty
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.Modulos_PainelEletronico = False
    End Sub

    Private Shared Sub Impressora(fabricante As PMDLLFabricante, porta As String)
        MireriaConfig.PMDLL_Fabricante = fabricante
        MireriaConfig.PMDLL_Modelo = String.Empty
        MireriaConfig.PMPorta = porta
    End Sub

    Private Shared Function NovoNome() As String
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    ''' <summary>A sale of two items, its vendor and company stored for the layout's header lookups.</summary>
    Private Shared Function NovaVenda() As Pedido
        Dim empresa As New Empresa With {.Nome = NovoNome(), .RazaoSocial = "PADARIA EXEMPLO LTDA", .Endereco = "RUA UM 10", .Bairro = "CENTRO", .UF = "SP", .CNPJ = "00000000000191", .IE = "ISENTO"}
        ' Straight into the table: the model gains columns faster than the test database.
        Using conexao As New MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Database=mireria_test;Uid=mireria;Pwd=mireria")
            conexao.Open()
            Dim comando = conexao.CreateCommand()
            comando.CommandText = "INSERT INTO A_CAIXA_EMPRESA (Nome, RazaoSocial, Endereco, Bairro, UF, CNPJ, IE) VALUES (@Nome, @RazaoSocial, @Endereco, @Bairro, @UF, @CNPJ, @IE)"
            For Each campo In {"Nome", "RazaoSocial", "Endereco", "Bairro", "UF", "CNPJ", "IE"}
                comando.Parameters.AddWithValue("@" & campo, CallByName(empresa, campo, CallType.Get))
            Next
            comando.ExecuteNonQuery()
        End Using
        Dim vendedor As New Vendedor With {.Nome = "MARIA", .Loja = empresa.Nome}
        Dim vendedorId = ControleFactory(Of Vendedor).GetLocal().Inserir(vendedor)
        Dim cafe As New Mercadoria With {.Descricao = "CAFE COADO", .Grupo = "BEBIDAS"}
        cafe.ID = ControleFactory(Of Mercadoria).GetLocal().Inserir(cafe)
        Dim pao As New Mercadoria With {.Descricao = "PAO DE QUEIJO", .Grupo = "SALGADOS"}
        pao.ID = ControleFactory(Of Mercadoria).GetLocal().Inserir(pao)
        Dim venda As New Pedido With {.VendedorID = vendedorId, .DataVenda = Date.Now, .Cliente = New Cliente With {.NomeFantasia = "JOAO"}}
        venda.ID = 4321
        venda.Itens = New List(Of PedidoItem) From {
            New PedidoItem With {.MercadoriaID = cafe.ID, .Mercadoria = cafe, .Quantidade = 2, .Preco = 4.5D, .SubTotal = 9D},
            New PedidoItem With {.MercadoriaID = pao.ID, .Mercadoria = pao, .Quantidade = 3, .Preco = 2.5D, .SubTotal = 7.5D, .DescontoItem = 0.5D}}
        Return venda
    End Function

    <Fact>
    Public Sub VendaNaImpressoraGenericaChegaPelaPortaSerial()
        Impressora(PMDLLFabricante.GENERICA, "COM41")
        Dim venda = NovaVenda()
        Dim layout As New Layouts.Venda.PedidoDeVenda(venda)

        Using porta As New PortaSerialStandIn("COM41")
            Dim impressao As New Impressao(TipoImpressao.Ticket)
            Dim finalizada = False
            AddHandler impressao.ImpressaoFinalizada, Sub() finalizada = True
            impressao.Imprimir(layout.GetImpressao(), layout.GetCabecalho(), False, 54)

            Dim bytes = porta.Recebido()
            Dim texto = Encoding.ASCII.GetString(bytes)
            Assert.True(finalizada)
            Assert.Contains("PADARIA EXEMPLO LTDA", texto)
            Assert.Contains("RUA UM 10 CENTRO-SP", texto)
            Assert.Contains("CARRINHO - 4321", texto)
            Assert.Contains("ATENDENTES: MARIA", texto)
            Assert.Matches("CAFE COADO +2 +x 4,50 += 9,00", texto)
            Assert.Matches("PAO DE QUEIJO +3 +x 2,50 += 7,50", texto)
            ' The total sums the items after their discounts: 9,00 + 7,00.
            Assert.True(texto.Contains("VALOR TOTAL: 16,00"), texto)
            ' Bold lines are wrapped in ESC E 1 / ESC E 0; the job ends with the cut GS V A 11.
            Assert.Contains(ChrW(27) & "E" & ChrW(1) & "CARRINHO - 4321" & ChrW(27) & "E" & ChrW(0), texto)
            Assert.EndsWith(ChrW(29) & "VA" & ChrW(11), texto)
        End Using
    End Sub

    ''' <summary>A vendor whose store has no company: the slip prints without a header instead of failing.</summary>
    <Fact>
    Public Sub CabecalhoSemEmpresaDaLojaNaoImpedeAVenda()
        Dim venda = NovaVenda()
        venda.VendedorID = ControleFactory(Of Vendedor).GetLocal().Inserir(New Vendedor With {.Nome = "JOSE", .Loja = NovoNome()})
        Dim layout As New Layouts.Venda.PedidoDeVenda(venda)

        Assert.Empty(layout.GetCabecalho())
        Assert.Contains(layout.GetImpressao(), Function(l) l.Texto IsNot Nothing AndAlso l.Texto.Contains("ATENDENTES: JOSE"))
    End Sub

    <Fact>
    Public Sub DevolucaoComSATAtivadoPedeODocumentoSAT()
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = True
        Dim layout As New Layouts.Troca.Devolucao(NovaVenda(), New Empresa With {.RazaoSocial = "PADARIA EXEMPLO LTDA"})

        Assert.Contains(layout.GetImpressao(), Function(l) l.Texto IsNot Nothing AndAlso l.Texto.StartsWith("SAT ORIGINAL "))
    End Sub

    <Fact>
    Public Sub VendaNaImpressoraDoWindowsSaiNaFilaDoCups()
        ' Any type but DLL draws the lines on the Windows printer named in PMPorta: here the cups-pdf
        ' queue of .ci/run, which writes its PDFs to ~/PDF.
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim pasta = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim antes = If(IO.Directory.Exists(pasta), IO.Directory.GetFiles(pasta), New String() {})
        Dim layout As New Layouts.Venda.PedidoDeVenda(NovaVenda())

        Call New Impressao(TipoImpressao.Ticket).Imprimir(layout.GetImpressao(), layout.GetCabecalho(), False, 54)

        Dim novo As String = Nothing
        For i = 1 To 100
            novo = If(IO.Directory.Exists(pasta), IO.Directory.GetFiles(pasta).Except(antes).FirstOrDefault(), Nothing)
            If novo IsNot Nothing Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.NotNull(novo)
        Threading.Thread.Sleep(1000)
        Dim pdftotext = Process.Start(New ProcessStartInfo("pdftotext", $"""{novo}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim texto = pdftotext.StandardOutput.ReadToEnd()
        pdftotext.WaitForExit()
        IO.File.Delete(novo)
        Assert.Contains("PADARIA EXEMPLO LTDA", texto)
        Assert.Contains("CARRINHO - 4321", texto)
        Assert.Contains("PAO DE QUEIJO", texto)
    End Sub

    <Fact>
    Public Sub FichaDeConsumoNaEpsonSaiUmaPorUnidade()
        Impressora(PMDLLFabricante.EPSON, "COM42")
        Dim venda = NovaVenda()
        venda.PreVendaNumero = 77
        venda.Itens(0).DescricaoItem = "Cafe coado"
        venda.Itens.RemoveAt(1)

        Using porta As New PortaSerialStandIn("COM42")
            Call New Layouts.FichaConsumo.FichaConsumo(venda).Imprimir()

            ' Mono hands the library its text as UTF-8.
            Dim texto = Encoding.UTF8.GetString(porta.Recebido())
            ' Quantity 2: two tickets, each with the number, the group and the item large, centred and bold.
            Assert.Equal(2, CountOf(texto, "[Pré-venda: 77 |"))
            Assert.Equal(2, CountOf(texto, "BEBIDAS"))
            Assert.Equal(2, Text.RegularExpressions.Regex.Matches(texto, "<ce><da><b> *CAFE COADO *</b></da></ce>").Count)
        End Using
        Assert.NotEqual(Date.MinValue, venda.Itens(0).DataHoraImpressao)
    End Sub

    <Fact>
    Public Sub GavetaRecebeOPulso()
        Impressora(PMDLLFabricante.GENERICA, "43")
        Using porta As New PortaSerialStandIn("COM43")
            Call New Impressao(TipoImpressao.Texto).AcionarGaveta()
            Assert.Equal(New Byte() {27, 112, 0, 10, 10}, porta.Recebido())
        End Using

        Impressora(PMDLLFabricante.DARUMA, "44")
        Using porta As New PortaSerialStandIn("COM44")
            Call New Impressao(TipoImpressao.Texto).AcionarGaveta()
            Assert.Equal(New Byte() {27, 112, 0, 10, 10}, porta.Recebido())
        End Using
    End Sub

    ''' <summary>
    ''' The HPRTP library answers 0 for a port closed without fault: the job ends with no error. The
    ''' logo goes out through a second handle on the port; the text after it still reaches the printer.
    ''' </summary>
    <Fact>
    Public Sub ElginHPRTPComLogoTerminaSemErro()
        Impressora(PMDLLFabricante.ELGIN_HPRTP, "COM46")
        MireriaConfig.PMLogo = "logo.bmp"
        Using porta As New PortaSerialStandIn("COM46")
            Call New Impressao(TipoImpressao.Ticket).Imprimir(New List(Of LinhaImpressao) From {
                New LinhaImpressao With {.Texto = "TESTE", .Formatacao = New FormatacaoLinhaImpressao With {.Fonte = New Drawing.Font("Tahoma", 10)}}}, True)
            Assert.Matches("\x1D\(L[\s\S]*TESTE[\s\S]*\x1DVA\x0B$", Encoding.ASCII.GetString(porta.Recebido()))
        End Using
    End Sub

    <Fact>
    Public Sub ImpressoraDesligada()
        Dim linhas As New List(Of LinhaImpressao) From {
            New LinhaImpressao With {.Texto = "TESTE", .Formatacao = New FormatacaoLinhaImpressao With {.Fonte = New Drawing.Font("Tahoma", 10)}}}

        ' Generic serial printer: the port can't be opened, the job ends with an error.
        Impressora(PMDLLFabricante.GENERICA, "COM45")
        Dim generica As New Impressao(TipoImpressao.Ticket)
        Assert.False(generica.TestarConexao())
        Assert.Contains("COM45", Assert.Throws(Of ErroNaImpressaoException)(Sub() generica.Imprimir(linhas)).Message)

        ' Epson library: the text can't be sent, the library answers 0.
        Impressora(PMDLLFabricante.EPSON, "COM45")
        Dim epson = Assert.Throws(Of ErroNaImpressaoException)(Sub() Call New Impressao(TipoImpressao.Ticket).Imprimir(linhas))
        Assert.Contains("COM45", epson.Message)

        ' Daruma library: -50, printer off-line.
        Impressora(PMDLLFabricante.DARUMA, "45")
        Dim daruma As New Impressao(TipoImpressao.Ticket)
        Assert.False(daruma.TestarConexao())
        Dim erro = Assert.Throws(Of ErroNaImpressaoException)(Sub() daruma.Imprimir(linhas))
        Assert.Contains("OFF-LINE", erro.Message)
        Using porta As New PortaSerialStandIn("COM45")
            Assert.True(daruma.TestarConexao())
        End Using
    End Sub

    Private Shared Function CountOf(texto As String, parte As String) As Integer
        Return (texto.Length - texto.Replace(parte, "").Length) \ parte.Length
    End Function
End Class

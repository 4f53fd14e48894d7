Imports System.Configuration
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns

''' <summary>
''' The settings of the program as it keeps them: MireriaConfig over My.Settings, stored by
''' ProvedorConfiguracao in mireria.xml. Every test runs in one class, so one after the other,
''' on a mireria.xml under a temporary XDG_DATA_HOME (Mono's LocalApplicationData).
''' </summary>
Public Class ConfiguracaoTests

    Private Shared ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "mireria007-" & Guid.NewGuid().ToString("N"))

    Shared Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Pasta)
        ProvedorConfiguracao.PATH_COMPATIBILIDADEV1 = Path.Combine(Pasta, "compartilhado", "mireria.xml")
    End Sub

    ''' <summary>A new My.Settings, which loads every setting from mireria.xml again.</summary>
    Private Shared Function NovaCarga() As ApplicationSettingsBase
        Dim tipo As Type = GetType(MireriaConfig).Assembly.GetType("Mireria.Configuracao.My.MySettings", True)
        Return CType(Activator.CreateInstance(tipo), ApplicationSettingsBase)
    End Function

    Private Shared Function Valor(grupo As String, nome As String) As String
        Dim doc As New XmlDocument
        doc.Load(ProvedorConfiguracao.PATH)
        Dim no As XmlNode = doc.SelectSingleNode("/mireria/" & grupo & "/" & nome)
        Return If(no Is Nothing, Nothing, no.InnerText)
    End Function

    <Fact>
    Public Sub ConfiguracaoAlteradaEGravadaELidaPorNovaCarga()
        MireriaConfig.ServidorEndereco = "srv<1>&b"
        MireriaConfig.Vendas_TamanhoCodigoBalanca = 5

        ' Grouped by the text before the first underscore; without one, under "Outros".
        Assert.Equal("srv<1>&b", Valor("Outros", "SERVIDOR"))
        Assert.Equal("5", Valor("VENDAS", "VENDAS_TamanhoCodigoBalanca"))

        Dim nova = NovaCarga()
        Assert.Equal("srv<1>&b", nova("SERVIDOR"))
        Assert.Equal(5, nova("VENDAS_TamanhoCodigoBalanca"))
    End Sub

    ''' <summary>
    ''' A worker saving its setting (the back office's timestamps) while the screen saves another:
    ''' each save reads and writes the whole file, and neither finds it half written.
    ''' </summary>
    <Fact>
    Public Sub ConfiguracoesGravadasPorDuasThreadsAoMesmoTempo()
        Dim erro As Exception = Nothing
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   For i = 1 To 200
                                                       MireriaConfig.BRIVEVO_ClientesTimeStamp = "T" & i
                                                   Next
                                               Catch ex As Exception
                                                   erro = ex
                                               End Try
                                           End Sub)
        worker.Start()
        For i = 1 To 200
            MireriaConfig.Email_Assunto = "A" & i
        Next
        worker.Join()
        Assert.Null(erro)
        Assert.Equal("T200", Valor("BRIVEVO", "BRIVEVO_ClientesTimeStamp"))
        Assert.Equal("A200", Valor("Email", "Email_Assunto"))
    End Sub

    <Fact>
    Public Sub ConfiguracaoAusenteRecebeOPadraoGravado()
        ' First run with no shared copy: the file starts as an empty <mireria/>.
        File.Delete(ProvedorConfiguracao.PATH)
        Assert.False(File.Exists(ProvedorConfiguracao.PATH_COMPATIBILIDADEV1))

        Dim nova = NovaCarga()
        Assert.Equal(4, nova("VENDAS_TamanhoCodigoBalanca"))
        Assert.Equal("127.0.0.1", nova("SERVIDOR"))

        Assert.Equal("4", Valor("VENDAS", "VENDAS_TamanhoCodigoBalanca"))
        Assert.Equal("127.0.0.1", Valor("Outros", "SERVIDOR"))
        Assert.Equal("VWTECH", Valor("POSTO", "POSTO_Concentrador"))
    End Sub

    <Fact>
    Public Sub PrimeiraExecucaoCopiaOArquivoCompartilhado()
        Dim compartilhado As String = ProvedorConfiguracao.PATH_COMPATIBILIDADEV1
        Directory.CreateDirectory(Path.GetDirectoryName(compartilhado))
        File.WriteAllText(compartilhado, "<mireria><Outros><SERVIDOR>servidor-antigo</SERVIDOR></Outros><PAF><PAF_Habilita>True</PAF_Habilita></PAF></mireria>")
        Try
            File.Delete(ProvedorConfiguracao.PATH)

            Dim nova = NovaCarga()
            Assert.Equal("servidor-antigo", nova("SERVIDOR"))
            Assert.True(CBool(nova("PAF_Habilita")))
            ' The copy is the user's file now; the settings it lacked were added to it.
            Assert.Equal("servidor-antigo", Valor("Outros", "SERVIDOR"))
            Assert.Equal("4", Valor("VENDAS", "VENDAS_TamanhoCodigoBalanca"))
        Finally
            File.Delete(compartilhado)
        End Try
    End Sub

    <Fact>
    Public Sub ComprovanteAutomaticoResolvidoPeloMEIOuPelaNFCe()
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.MEI_Ativado = True
        MireriaConfig.MEI_AcaoPosVenda = "Perguntar"
        MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao = Impressoes_ComprovanteVendaTipoGeracao.ATENDIMENTO_AUTOMATICO
        Assert.Equal(Impressoes_ComprovanteVendaTipoGeracao.VISUALIZAR, MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao)
        ' The resolved value was stored: turning MEI off no longer changes it.
        MireriaConfig.MEI_Ativado = False
        Assert.Equal(Impressoes_ComprovanteVendaTipoGeracao.VISUALIZAR, MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao)

        ' With both on, the NFC-e DANFE choice wins: sent by e-mail means nothing is printed.
        MireriaConfig.MEI_Ativado = True
        MireriaConfig.NFCe_Ativado = True
        MireriaConfig.NFCe_TipoEmissaoDANFE = NFCe_TipoEmissaoDANFE.EMAIL
        MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao = Impressoes_ComprovanteVendaTipoGeracao.ATENDIMENTO_AUTOMATICO
        Assert.Equal(Impressoes_ComprovanteVendaTipoGeracao.NAO_IMPRIMIR, MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao)

        ' Neither on: printed, and the stored value stays automatic.
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao = Impressoes_ComprovanteVendaTipoGeracao.ATENDIMENTO_AUTOMATICO
        Assert.Equal(Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR, MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao)
        Assert.Equal("3", Valor("Impressoes", "Impressoes_ComprovanteVendaTipoGeracao"))
    End Sub

    <Fact>
    Public Sub OpcoesDoSiTefVaoParaOCliSiTefIni()
        Dim ini As String = Path.Combine(Informacoes.PastaExecutavel(), "cliSiTef.ini")
        File.WriteAllLines(ini, {"[Geral]", "Outra=5", "", "[Redes]", "HabilitaRedeTricard=1", "HabilitaRedeX=1"})
        Try
            MireriaConfig.TEF_SITEF_HabilitaRedeTricard = False
            MireriaConfig.TEF_SITEF_TransacoesAdicionaisHabilitadas = "7;8"
            MireriaConfig.TEF_SITEF_ColetaDadosProdutoSeparadamente = True

            Assert.Equal({"[Geral]", "Outra=5", "TransacoesAdicionaisHabilitadas=7;8", "", "[Redes]", "HabilitaRedeTricard=0", "HabilitaRedeX=1",
                          "[CartaoCombustivel]", "ColetaDadosProdutoSeparadamente=1"}, File.ReadAllLines(ini))
            Assert.False(MireriaConfig.TEF_SITEF_HabilitaRedeTricard)
        Finally
            File.Delete(ini)
        End Try
    End Sub

End Class

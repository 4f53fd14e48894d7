Imports System.IO
Imports System.Reflection
Imports Mireria.Configuracao
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' The PAF-ECF menu (frmMenuFiscal) on the Bematech driver and its stand-in (stubs/BemaFI32): what
''' the printer did lands in the file ECF_STANDIN_ARQUIVO names. In EcfTests' collection, as both
''' use the one printer of the process.
''' </summary>
<Collection("ECF")>
Public Class PafTests
    Implements IDisposable

    Private ReadOnly Arquivo As String = Path.GetTempFileName()

    ''' <summary>The settings go where InicioTests puts them, whichever class touches them first.</summary>
    Shared Sub New()
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(InicioTests).TypeHandle)
    End Sub

    Public Sub New()
        Environment.SetEnvironmentVariable("ECF_STANDIN_ARQUIVO", Arquivo)
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
        ECF.SetInstancia()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        File.Delete(Arquivo)
    End Sub

    ''' <summary>
    ''' Clicks a button of the menu while a timer answers the dialogs it opens: the report picker
    ''' through escolher, the message boxes by closing them; answers the messages shown.
    ''' </summary>
    Friend Shared Function Clicar(botao As Func(Of frmMenuFiscal, Button), Optional escolher As Action(Of frmMemoriaFiscal) = Nothing) As List(Of String)
        Dim mensagens As New List(Of String)
        Dim campo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm").GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using menu As New frmMenuFiscal, relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         For Each janela In Application.OpenForms.Cast(Of Form)().ToList()
                                             If campo.DeclaringType.IsInstanceOfType(janela) Then
                                                 mensagens.Add(CStr(campo.GetValue(janela)))
                                                 janela.Close()
                                             ElseIf TypeOf janela Is frmMemoriaFiscal AndAlso escolher IsNot Nothing Then
                                                 Dim picker = CType(janela, frmMemoriaFiscal)
                                                 escolher(picker)
                                                 escolher = Nothing
                                                 ' Clicked after this tick: a message box it opens needs the timer free.
                                                 picker.BeginInvoke(New Action(AddressOf picker.btnConfirmar.PerformClick))
                                             End If
                                         Next
                                     End Sub
            menu.Show()
            relogio.Start()
            botao(menu).PerformClick()
            Application.DoEvents()
        End Using
        Return mensagens
    End Function

    <Fact>
    Public Sub LeituraXDoMenuSaiNaImpressoraEDesligadaMostraOErro()
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", "1")
        Assert.Equal({"Erro de comunicação com o ECF."}, Clicar(Function(m) m.btnLeituraX))
        Assert.DoesNotContain("LEITURA X", File.ReadAllText(Arquivo))

        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        Assert.Equal({"Concluído"}, Clicar(Function(m) m.btnLeituraX))
        Assert.Matches("LEITURA X COO=\d{6}", File.ReadAllText(Arquivo))
    End Sub

    <Fact>
    Public Sub MemoriaFiscalPorReducoesSaiNaImpressora()
        Dim mensagens = Clicar(Function(m) m.btnMemoriaFiscal, Sub(f)
                                                                  f.cbTipo.Text = "SIMPLES"
                                                                  f.cbTipoIntervalo.Text = "CRZ"
                                                                  f.nudInicial.Value = 3
                                                                  f.nudFinal.Value = 7
                                                              End Sub)
        Assert.Equal({"Concluído."}, mensagens)
        Assert.Contains("MEMORIA FISCAL 3 7", File.ReadAllText(Arquivo))
    End Sub

End Class

''' <summary>The menu's jobs that read the PAF-ECF tables of the database (on InicioTests' MariaDB settings).</summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' F3's Registros do PAF-ECF of the day asks for F11's Configurar until it has run, which writes
    ''' the till's R01: then the file starts with its R01 line (the printer's number, the store's CNPJ).
    ''' </summary>
    <Fact>
    Public Sub RegistrosDoPafEcfGravamOArquivoDoPeriodoDepoisDoConfigurar()
        PrepararCaixa()
        Dim pasta = Path.Combine(Path.GetTempPath(), "paf-" & Guid.NewGuid().ToString("N"))
        MireriaConfig.PAF_PastaDemaisArquivos = pasta
        MireriaConfig.PAF_ECF_Codigo = "BE0101"
        MireriaConfig.PAF_ECF_NumeroFabricacao = "BE000000000000000001"
        MireriaConfig.PAF_ECF_SW_Data = New Date(2026, 1, 2)
        MireriaConfig.PAF_ECF_SW_Hora = New Date(2026, 1, 2, 10, 30, 0)
        ' The file is signed as a Daruma's is (its framework's stand-in takes it; Bematech's signing
        ' library needs the maker's key, which can't be had).
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.DARUMA
        LogarOperador()
        Consultar("DELETE FROM PAFECF_R01 WHERE Tipo = @valor", "R01")
        Try
            ' On NoGerenciadorNFCe's main window: F3, F11, F3 again, their windows answered.
            Dim mensagens = NoGerenciadorNFCe(Sub(principal)
                                                  Tecla(principal, Keys.F3)
                                                  Tecla(principal, Keys.F11)
                                                  Tecla(principal, Keys.F3)
                                              End Sub,
                                              Sub(janela)
                                                  If TypeOf janela Is frmMenuFiscal Then DirectCast(janela, frmMenuFiscal).btnTabProd.PerformClick()
                                                  If TypeOf janela Is frmMenuFiscal2 Then DirectCast(janela, frmMenuFiscal2).btnConfigurarECF.PerformClick()
                                                  If TypeOf janela Is frmMemoriaFiscal Then DirectCast(janela, frmMemoriaFiscal).btnConfirmar.PerformClick()
                                                  janela.Close()
                                              End Sub)

            Assert.Equal(5, mensagens.Count)
            Assert.Contains("Execute o comando [Configurar]", mensagens(0))
            Assert.Contains("O arquivo não foi gerado.", mensagens(1))
            Assert.Contains("Concluído.", mensagens(4))
            Dim r01 = File.ReadLines(Path.Combine(pasta, "BE010100000000000001" & Date.Today.ToString("ddMMyyyy") & ".txt")).First()
            Assert.StartsWith("R01BE000000000000000001", r01)
            Assert.Contains("11222333000181", r01)
        Finally
            If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        End Try
    End Sub

    ''' <summary>
    ''' The till in PAF-ECF mode on the Bematech with its identity as a technician writes it; answers
    ''' the folder the PAF-ECF files go to. The schema's totalizer of tax F is the one an item's R05 takes.
    ''' </summary>
    Private Function PrepararPaf() As String
        PrepararVenda()
        PrepararCaixa()
        LogarOperador()
        MireriaConfig.PAF_PastaDemaisArquivos = Path.Combine(Path.GetTempPath(), "paf-" & Guid.NewGuid().ToString("N"))
        MireriaConfig.HabilitarPAFECF = True
        MireriaConfig.PAF_ECF_Codigo = "BE0101"
        MireriaConfig.PAF_ECF_NumeroFabricacao = "BE000000000000000001"
        MireriaConfig.PAF_ECF_Tipo = "ECF-IF"
        MireriaConfig.PAF_ECF_Marca = "BEMATECH"
        MireriaConfig.PAF_ECF_Modelo = "MP-4000 TH FI"
        MireriaConfig.PAF_ECF_SW_Versao = "01.00.02"
        MireriaConfig.PAF_ECF_SW_Data = New Date(2026, 1, 2)
        MireriaConfig.PAF_ECF_SW_Hora = New Date(2026, 1, 2, 10, 30, 0)
        Return MireriaConfig.PAF_PastaDemaisArquivos
    End Function

    ''' <summary>
    ''' A day in PAF-ECF mode: an F1 sale of two products in cash, F3's Leitura X and Parâmetros de
    ''' Configuração, F11's Configurar and Redução Z. The day's records file the Z writes holds the R01,
    ''' the Z's R02 and R03, the coupon's R04, its items' R05, the report's R06 and the cash's R07; its
    ''' signature is refused (Bematech's signing library needs the maker's key).
    ''' </summary>
    <Fact>
    Public Sub ReducaoZEmModoPafGravaOsRegistrosDoDia()
        Dim pasta = PrepararPaf()
        Try
            Dim mensagens As List(Of String) = Nothing
            VenderPeloPrincipal(SentarMercadoria(10D), mensagens, outra:=SentarMercadoria(4D))
            mensagens.AddRange(NoGerenciadorNFCe(Sub(principal)
                                                     Tecla(principal, Keys.F3)
                                                     Tecla(principal, Keys.F11)
                                                 End Sub,
                                                 Sub(janela)
                                                     If TypeOf janela Is frmMenuFiscal Then
                                                         DirectCast(janela, frmMenuFiscal).btnLeituraX.PerformClick()
                                                         DirectCast(janela, frmMenuFiscal).btnParametrosdeConfiguracao.PerformClick()
                                                     ElseIf TypeOf janela Is frmMenuFiscal2 Then
                                                         DirectCast(janela, frmMenuFiscal2).btnConfigurarECF.PerformClick()
                                                         DirectCast(janela, frmMenuFiscal2).btnReducaoZ.PerformClick()
                                                     End If
                                                     janela.Close()
                                                 End Sub))

            Assert.Contains(mensagens, Function(m) m.Contains("Erro na assinar digitalmente o arquivo."))
            Dim linhas = File.ReadAllLines(Path.Combine(pasta, "BE010100000000000001" & Date.Today.ToString("ddMMyyyy") & ".txt"))
            Dim tipos = linhas.Select(Function(l) l.Substring(0, 3)).ToList()
            Assert.Equal({"R01", "R02", "R03"}, tipos.Take(3))
            Assert.Equal({"R04", "R05", "R05", "R06", "R07"}, tipos.SkipWhile(Function(t) t < "R04"))
            Assert.Contains(Date.Today.ToString("yyyyMMdd") & Date.Today.ToString("yyyyMMdd"), linhas(1))
            Assert.Contains(linhas, Function(l) l.StartsWith("R03") AndAlso l.Contains("F1     "))
            Assert.Contains(linhas, Function(l) Text.RegularExpressions.Regex.IsMatch(l, "^R03.*FS\d {4}\d{13}$"))
            Assert.Contains("00000000002400N", linhas(tipos.IndexOf("R04")))
            Assert.Matches("^R06.*RG" & Date.Today.ToString("yyyyMMdd"), linhas(tipos.IndexOf("R06")))
            Assert.EndsWith("0000000010000N0000000000000", linhas.Last())
        Finally
            MireriaConfig.HabilitarPAFECF = False
            If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        End Try
    End Sub

    <Fact>
    Public Sub ReducaoZEmModoPafComAImpressoraDesligadaMostraOErroDeComunicacao()
        Dim pasta = PrepararPaf()
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", "1")
        Try
            Dim mensagens = NoGerenciadorNFCe(Sub(principal) Tecla(principal, Keys.F11),
                                              Sub(janela)
                                                  If TypeOf janela Is frmMenuFiscal2 Then DirectCast(janela, frmMenuFiscal2).btnReducaoZ.PerformClick()
                                                  janela.Close()
                                              End Sub)

            Assert.Equal(2, mensagens.Count)
            Assert.Contains("Confirmar?", mensagens(0))
            Assert.Contains("Erro de comunicação com o ECF.", mensagens(1))
            Assert.False(Directory.Exists(pasta))
        Finally
            Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
            MireriaConfig.HabilitarPAFECF = False
        End Try
    End Sub

End Class

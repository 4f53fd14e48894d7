Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports CalraRio.Mireria.Fiscal.Interface
Imports CalraRio.Mireria.Fiscal.Tipos
Namespace Fiscal.RestauranteBematech

    Public Class RestauranteBematechClass
        Implements CalraRio.Mireria.Fiscal.Interface.IECF, CalraRio.Mireria.Fiscal.Interface.IECF_INFORMACOES
        'Emulador para impressoras de cozinha
        Private retorno As Integer
        ''' <summary>
        ''' ExactSpelling means the entry point must exist in MP2032.DLL under exactly this name,
        ''' with no A/W suffix tried. CharSet.Ansi converts strings to the system ANSI code page on
        ''' the way in. SetLastError makes the native error readable through
        ''' Marshal.GetLastWin32Error right after a call.
        ''' </summary>
        <System.Runtime.InteropServices.DllImportAttribute("MP2032.DLL", EntryPoint:="IniciaPorta", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function IniciaPorta(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef Porta As String) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("MP2032.DLL", EntryPoint:="FechaPorta", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function FechaPorta() As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("MP2032.DLL", EntryPoint:="ConfiguraModeloImpressora", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function ConfiguraModeloImpressora(ByVal ModeloImpressora As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("MP2032.DLL", EntryPoint:="AcionaGuilhotina", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function AcionaGuilhotina(ByVal Modo As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("MP2032.DLL", EntryPoint:="FormataTX", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function FormataTX(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef BufTrans As String, ByVal TpoLtra As Integer, ByVal Italic As Integer, ByVal Sublin As Integer, ByVal Expand As Integer, ByVal Enfat As Integer) As Integer
        End Function

        Public Sub AbrirCupomFiscal() Implements IECF.AbrirCupomFiscal
            ''Nenhum impacto Verificar
        End Sub

        Public Sub AbrirCupomFiscal(cliente As Global.Mireria.DataManager.Modelo.Cliente) Implements IECF.AbrirCupomFiscal
            ''Nenhum impacto Verificar
        End Sub

        Public Sub AbrirGaveta() Implements IECF.AbrirGaveta
            ''Nenhum impacto Verificar
        End Sub

        ''' <summary>
        ''' All three AbrirGerencial overloads do the same thing and ignore their argument. The
        ''' report type or index has no effect on this printer.
        ''' </summary>
        Public Sub AbrirGerencial() Implements IECF.AbrirGerencial
            ' AbrirPorta configures the model and calls IniciaPorta. retorno ends up holding
            ' the code from that call.
            AbrirPorta()
        End Sub

        Public Sub AbrirGerencial(indice As Short) Implements IECF.AbrirGerencial
            AbrirPorta()
        End Sub

        Public Sub AbrirGerencial(tipoGerencial As Tipos.Gerenciais) Implements IECF.AbrirGerencial
            AbrirPorta()

        End Sub

        Public Sub AbrirPorta() Implements IECF.AbrirPorta
            ' The printer model is set before IniciaPorta in the same method, so the port is
            ' opened with the model already chosen. Each call overwrites retorno, and no exception
            ' is raised here whatever code the DLL returns.
            retorno = ConfiguraModeloImpressora(8)
            ' The port name is "COM" followed by the configured value, so a setting of 3 gives
            ' "COM3". The argument is an expression, so VB passes a temporary for the ByRef
            ' string, and anything the DLL writes back into it is discarded.
            retorno = IniciaPorta("COM" & Global.Mireria.Configuracao.MireriaConfig.TEF_PortaImpressora)
        End Sub

        Public Sub AbrirVinculado(formaPagamento As String, valorFormaPagamento As Decimal, numeroCupom As String) Implements IECF.AbrirVinculado
            ''Nenhum impacto Verificar
        End Sub

        Public Sub AcrescentarUmCentavo(Optional numeroItem As Long = 1) Implements IECF.AcrescentarUmCentavo
            ''Nenhum impacto Verificar
        End Sub

        Public Sub AcrescentarValorItem(valor As Decimal) Implements IECF.AcrescentarValorItem
            ''Nenhum impacto Verificar
        End Sub

        Public Sub AvancarPapel(linhas As Integer, Optional tipoDoc As Tipos.TipoRelatorio = Tipos.TipoRelatorio.Gerencial) Implements IECF.AvancarPapel
            ''Nenhum impacto Verificar
        End Sub

        ''' <summary>
        ''' Not bound to IECF. A call through the interface goes to AcionarGilhotina1 instead, by
        ''' way of IECF_AcionarGilhotina.
        ''' </summary>
        Public Sub AcionarGilhotina()
            ''Nenhum impacto Verificar
        End Sub

        Public Sub CancelarCupom(Optional vendaNaoSalva As Boolean = False) Implements IECF.CancelarCupom
            ''Nenhum impacto Verificar
        End Sub

        Public Sub CancelarItem(numeroItem As Integer) Implements IECF.CancelarItem
            ''Nenhum impacto Verificar
        End Sub

        Public Sub CancelarItem() Implements IECF.CancelarItem
            ''Nenhum impacto Verificar
        End Sub

        Public Sub ConfigurarRelatorios() Implements IECF.ConfigurarRelatorios
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EfetuarPagamento(forma As String, valor As Decimal) Implements IECF.EfetuarPagamento
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirArquivoMFD
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirArquivoMFD
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date, tipoDownload As Integer) Implements IECF.EmitirArquivoMFD
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer, tipoDownload As Integer) Implements IECF.EmitirArquivoMFD
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirDAVGerencial(dados As ArrayList) Implements IECF.EmitirDAVGerencial
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirEspelhoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirEspelhoMFD
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirEspelhoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirEspelhoMFD
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirIdentificacaoPAFECF() Implements IECF.EmitirIdentificacaoPAFECF
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirLeituraX() Implements IECF.EmitirLeituraX
            ''Nenhum impacto Verificar
        End Sub

        Public Function ReceberLeituraX() As String Implements IECF.ReceberLeituraX
            ' Relies on Option Strict Off. The Integer 1 is converted to the string "1". This
            ' local also hides the class field retorno, so the field is left unchanged.
            Dim retorno As String = 1
            Return retorno
        End Function

        Public Sub EmitirMeiosPagto(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirMeiosPagto
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirMemoriaFiscal(dataInicial As Date, dataFinal As Date, simples As Boolean, modo As Tipos.ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirMemoriaFiscal(crzInicial As Integer, crzFinal As Integer, simples As Boolean, modo As Tipos.ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirMemoriaFiscalAutomatica() Implements IECF.EmitirMemoriaFiscalAutomatica
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirReducaoZ() Implements IECF.EmitirReducaoZ
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirSangria(valor As Decimal, mensagem As String) Implements IECF.EmitirSangria
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirSintegra(dataInicial As Date, dataFinal As Date, Optional registro As Short = 0, Optional convenio As String = "1") Implements IECF.EmitirSintegra
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EmitirSuprimento(valor As Decimal, mensagem As String) Implements IECF.EmitirSuprimento
            ''Nenhum impacto Verificar
        End Sub

        Public Sub EfetuarDescontoAcrescimoItem(item As String, ad As Tipos.ItemTipoOperacao, vp As Tipos.ItemFormaOperacao, valor As Decimal) Implements IECF.EfetuarDescontoAcrescimoItem
            ''Nenhum impacto Verificar
        End Sub

        ''' <summary>
        ''' Closes the port opened by AbrirPorta through FechaPorta.
        ''' </summary>
        Public Sub FecharPorta() Implements IECF.FecharPorta
            retorno = FechaPorta()
        End Sub

        Public Sub FecharRelatorio(tipo As Tipos.TipoRelatorio) Implements IECF.FecharRelatorio
            ''Nenhum impacto Verificar
        End Sub

        ''' <summary>
        ''' Prints nothing in this class. Report lines sent to this printer type produce no output,
        ''' whatever the font or document type.
        ''' </summary>
        Public Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True, Optional tipoDoc As Tipos.TipoRelatorio = Tipos.TipoRelatorio.Gerencial, Optional tipoFonteECF As Tipos.FonteECF.TipoFonte = Tipos.FonteECF.TipoFonte.Padrao) Implements IECF.ImprimirLinhaRelatorio
            ''Nenhum impacto Verificar
        End Sub

        Public Sub ImprimirRecebimentoNaoFiscal(totalizador As String, valor As Decimal, forma As String, textoLivre As String) Implements IECF.ImprimirRecebimentoNaoFiscal
            ''Nenhum impacto Verificar
        End Sub

        Public Sub IniciarFechamento(desconto As Decimal, acrescimo As Decimal, Optional itensDescontoAcrescimo As List(Of Global.Mireria.DataManager.Modelo.PedidoItem) = Nothing) Implements IECF.IniciarFechamento
            ''Nenhum impacto Verificar
        End Sub

        Public Sub TerminarFechamento(msg As ArrayList, Optional cliente As Global.Mireria.DataManager.Modelo.Cliente = Nothing) Implements IECF.TerminarFechamento
            ''Nenhum impacto Verificar
        End Sub

        Public Sub VenderItem(ByRef mercadoria As Global.Mireria.DataManager.Modelo.PedidoItem, quebraDecimal As Boolean) Implements IECF.VenderItem
            ''Nenhum impacto Verificar
        End Sub

        Public Sub VerificarEstado() Implements IECF.VerificarEstado
            ''Nenhum impacto Verificar
        End Sub

        Public Function VerificarStatusFiscal() As SituacaoFiscal Implements IECF.VerificarStatusFiscal
            Return SituacaoFiscal.ReducaoZEmitida
        End Function

        Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements IECF.VerificarStatusCupomFiscalAberto
            'Não implementado no emulador
            Return False
        End Function

        Public ReadOnly Property CCF As String Implements IECF_INFORMACOES.CCF
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property CDC As String Implements IECF_INFORMACOES.CDC
            Get
                ' Always returns "1", through the same implicit Integer-to-String conversion.
                Dim cdcZ As String = 1
                Return cdcZ
            End Get
        End Property

        Public ReadOnly Property CNPJUsuario As String Implements IECF_INFORMACOES.CNPJUsuario
            Get
                ' Twenty spaces trimmed down to an empty string, so callers get "" rather than
                ' Nothing.
                Dim emp = Space(20)
                Return emp.Trim
            End Get
        End Property

        Public ReadOnly Property CRO As String Implements IECF_INFORMACOES.CRO
            Get
                ' Not trimmed, unlike CNPJUsuario. Callers receive exactly four spaces.
                Dim contador = Space(4)
                Return contador
            End Get
        End Property

        Public ReadOnly Property CRZ As String Implements IECF_INFORMACOES.CRZ
            Get
                ' Also four untrimmed spaces. Code that tests for an empty or missing value will
                ' not see this as empty.
                Dim codigoDaReducaoZ As String = Space(4)
                Return codigoDaReducaoZ
            End Get
        End Property

        ''' <summary>
        ''' Not part of either interface, so it is only reachable through a variable typed as this
        ''' class. The argument is ignored, and the result is always "1".
        ''' </summary>
        Public ReadOnly Property CER(nomeGerencial As String) As String
            'Não foi testado no simulador
            Get
                Dim retorno As String = 1
                Return retorno
            End Get
        End Property

        Public ReadOnly Property DadosReducaoZ As ReducaoZ Implements IECF_INFORMACOES.DadosReducaoZ
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property DataEmissaoRodape As Date Implements IECF_INFORMACOES.DataEmissaoRodape
            'nenhum impacto - utilizado para PAF
            Get
                Return Date.MinValue
            End Get
        End Property

        Public ReadOnly Property DataEmissaoZ As Date Implements IECF_INFORMACOES.DataEmissaoZ
            'nenhum impacto - utilizado para PAF
            Get
                Return Date.MinValue
            End Get
        End Property

        Public ReadOnly Property DataHoraAtual As Date Implements IECF_INFORMACOES.DataHoraAtual
            Get
                ' Rebuilt from its date and time parts so milliseconds are dropped. For example,
                ' 14:05:09.734 becomes 14:05:09.000.
                Dim agora As Date = Date.Now
                Dim data = New DateTime(agora.Year, agora.Month, agora.Day, agora.Hour, agora.Minute, agora.Second)
                Return data
            End Get
        End Property

        Public ReadOnly Property DataInstalacaoSB As Date Implements IECF_INFORMACOES.DataInstalacaoSB
            'nenhum impacto - utilizado para PAF
            Get
                Return Date.MinValue
            End Get
        End Property

        Public ReadOnly Property DataMovimento As Date Implements IECF_INFORMACOES.DataMovimento
            Get
                ' Keeps the full time of day, including milliseconds, unlike DataHoraAtual.
                ' Comparisons against a date-only value will not be equal.
                Return Date.Now()
            End Get
        End Property

        Public ReadOnly Property DataMovimentoRZ As Date Implements IECF_INFORMACOES.DataMovimentoRZ
            'nenhum impacto - utilizado para PAF
            Get
                Return Date.MinValue
            End Get
        End Property

        Public ReadOnly Property GNF As String Implements IECF_INFORMACOES.GNF
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property GrandeTotal As Decimal Implements IECF_INFORMACOES.GrandeTotal
            'nenhum impacto - utilizado para PAF
            Get
                Dim total As Decimal = 0
                Return total
            End Get
        End Property

        Public ReadOnly Property GRG As String Implements IECF_INFORMACOES.GRG
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property HoraEmissaoRodape As Date Implements IECF_INFORMACOES.HoraEmissaoRodape
            'nenhum impacto - utilizado para PAF
            Get
                ' Mirrors DataEmissaoRodape, so it is Date.MinValue. The same applies to
                ' HoraEmissaoZ and HoraInstalacaoSB below.
                Return Me.DataEmissaoRodape
            End Get
        End Property

        Public ReadOnly Property HoraEmissaoZ As Date Implements IECF_INFORMACOES.HoraEmissaoZ
            'nenhum impacto - utilizado para PAF
            Get
                Return Me.DataEmissaoZ
            End Get
        End Property

        Public ReadOnly Property HoraInstalacaoSB As Date Implements IECF_INFORMACOES.HoraInstalacaoSB
            'nenhum impacto - utilizado para PAF
            Get
                Return Me.DataInstalacaoSB
            End Get
        End Property

        Public ReadOnly Property IAT As Char Implements IECF_INFORMACOES.IAT
            Get
                ' Nothing for a Char is the null character ChrW(0), not a space or a letter.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InscricaoEstadualUsuario As String Implements IECF_INFORMACOES.InscricaoEstadualUsuario
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property MarcaECF As String Implements IECF_INFORMACOES.MarcaECF
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property MFAdicional As String Implements IECF_INFORMACOES.MFAdicional
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ModeloECF As String Implements IECF_INFORMACOES.ModeloECF
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property NumeroCupom As String Implements IECF_INFORMACOES.NumeroCupom
            'nenhum impacto - utilizado para PAF
            Get
                ' Every cupom number reported by this class is "1". NumeroCupomFiscal and
                ' NumeroCupomReducao both read this property.
                Dim numero As String = "1"
                Return numero
            End Get
        End Property

        Public ReadOnly Property NumeroCupomFiscal As String Implements IECF_INFORMACOES.NumeroCupomFiscal
            'nenhum impacto - utilizado para PAF
            Get
                Return Me.NumeroCupom
            End Get
        End Property

        Public ReadOnly Property NumeroCupomReducao As String Implements IECF_INFORMACOES.NumeroCupomReducao
            'nenhum impacto - utilizado para PAF
            Get
                Return Me.NumeroCupom
            End Get
        End Property

        Public ReadOnly Property NumeroFabricacao As String Implements IECF_INFORMACOES.NumeroFabricacao
            'nenhum impacto - utilizado para PAF
            Get
                ' Reports the MAC of the first interface found in the Up state, loopback and tunnel
                ' left out, as uppercase hex
                ' digits without separators, for example twelve characters for an Ethernet
                ' adapter. The result follows enumeration order, so it can change when adapters
                ' are added, removed or brought up or down.
                Dim nics = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                For Each nic In nics
                    If nic.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback AndAlso nic.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Tunnel Then
                        Return nic.GetPhysicalAddress.ToString()
                    End If
                Next
                ' Reached only when no such interface is Up. Reading this property on an offline
                ' machine throws instead of returning a value.
                Throw New Exception("Não existe uma conexao de rede válida para essa máquina, favor verificar placa de rede e conectividade com a internet")
            End Get
        End Property

        Public ReadOnly Property NumeroSequencial As Integer Implements IECF_INFORMACOES.NumeroSequencial
            'nenhum impacto - utilizado para PAF
            Get
                'Não tem esse numero na impressora, estou enviando o numero 1
                Dim sequencial = 1
                Return sequencial
            End Get
        End Property

        Public ReadOnly Property NumeroUsuario As Integer Implements IECF_INFORMACOES.NumeroUsuario
            'nenhum impacto - utilizado para PAF
            Get
                'Não tem esse numero na impressora, estou enviando o numero 1
                Dim usuario = 1
                Return usuario
            End Get
        End Property

        Public ReadOnly Property SubTotalCupomFiscal As Decimal Implements IECF_INFORMACOES.SubTotalCupomFiscal
            'nenhum impacto - utilizado para PAF
            Get
                Dim subTotalCupon As Decimal = 0
                Return subTotalCupon
            End Get
        End Property

        Public ReadOnly Property TipoECF As String Implements IECF_INFORMACOES.TipoECF
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property VendaBrutaDiariaAnterior As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAnterior
            'nenhum impacto - utilizado para PAF
            Get
                Dim vendaBruta As Decimal = 0D
                Return vendaBruta
            End Get
        End Property

        Public ReadOnly Property VendaBrutaDiariaAtual As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAtual
            'nenhum impacto - utilizado para PAF
            Get
                Dim vendaBruta As Decimal = 0D
                Return vendaBruta
            End Get
        End Property

        Public ReadOnly Property VersaoSB As String Implements IECF_INFORMACOES.VersaoSB
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InscricaoMunicipal As String Implements IECF_INFORMACOES.InscricaoMunicipal
            Get
                Throw New NotImplementedException
            End Get
        End Property

        Public Sub AcionarGilhotina1()
            ' não há gilhotina neste modelo de impressora
        End Sub

        Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements IECF.CadastrarAliquota
        End Sub

        ''' <summary>
        ''' Private, so it is only reachable through IECF. It forwards to AcionarGilhotina1, which
        ''' does nothing.
        ''' </summary>
        Private Sub IECF_AcionarGilhotina() Implements IECF.AcionarGilhotina
            Me.AcionarGilhotina1()
        End Sub

    End Class

End Namespace

' Presents a kitchen printer as a fiscal device by implementing both IECF and IECF_INFORMACOES
' over the native Darumaframework.dll. Only three paths reach the printer. AbrirPorta, reached
' directly or through any AbrirGerencial overload, registers the product, port, speed and thermal
' setting and then reads the status. ImprimirLinhaRelatorio sends text, and FecharRelatorio feeds
' paper. Each native code lands in the shared retorno field and goes straight to
' TrataRetornoImpressora, which shows a message box for anything but 1 and lets execution go on.
' The other fiscal operations have empty bodies, and the information properties return fixed
' values, Nothing, Date.MinValue or the current clock.
Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports CalraRio.Mireria.Fiscal.Interface
Imports CalraRio.Mireria.Fiscal.Tipos
Namespace Fiscal.RestauranteDaruma
    Public Class RestauranteDarumaClass
        Implements CalraRio.Mireria.Fiscal.Interface.IECF, CalraRio.Mireria.Fiscal.Interface.IECF_INFORMACOES

        'Emulador para impressoras de cozinha
        Private fw As DarumaFW
        ''' <summary>
        ''' Holds the Integer code from the latest native call. AbrirPorta, FecharRelatorio and
        ''' ImprimirLinhaRelatorio overwrite it, and the CCF getter also sets it. ReceberLeituraX
        ''' and CER declare locals with the same name, which hide this field inside those methods.
        ''' </summary>
        Private retorno As Integer
        ''' <summary>
        ''' Each entry point is ANSI-marshalled and returns an Integer status. String arguments
        ''' marked VBByRefStr go by reference, so the native side can write into the VB string.
        ''' SetLastError lets Marshal.GetLastWin32Error be read right after a call.
        ''' </summary>
        <System.Runtime.InteropServices.DllImportAttribute("Darumaframework.dll", EntryPoint:="regPortaComunicacao_DUAL_DarumaFramework", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function regPortaComunicacao_DUAL_DarumaFramework(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef portaSerial As String) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("Darumaframework.dll", EntryPoint:="iImprimirTexto_DUAL_DarumaFramework", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function iImprimirTexto_DUAL_DarumaFramework(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef stTexto As String, ByVal iTam As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("Darumaframework.dll", EntryPoint:="regVelocidade_DUAL_DarumaFramework", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function regVelocidade_DUAL_DarumaFramework(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef velocidadePorta As String) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("Darumaframework.dll", EntryPoint:="regTermica_DUAL_DarumaFramework", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function regTermica_DUAL_DarumaFramework(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef tipoImpressora As String) As Integer
        End Function
        ''' <summary>
        ''' Unlike the first two string arguments, the third is marshalled as AnsiBStr.
        ''' </summary>
        <System.Runtime.InteropServices.DllImportAttribute("Darumaframework.dll", EntryPoint:="regConsultaStatusImpressora_DUAL_DarumaFramework", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function regConsultaStatusImpressora_DUAL_DarumaFramework(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef pszIndice As String, <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef pszTipoRetorno As String, <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.AnsiBStr)> ByRef pszRetornar As String) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("Darumaframework.dll", EntryPoint:="eDefinirProduto_Daruma", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function eDefinirProduto_Daruma(<System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef sProduto As String) As Integer
        End Function
        ''' <summary>
        ''' Takes no arguments. AbrirPorta calls it last, so its code reflects the printer once all
        ''' the registration calls have run.
        ''' </summary>
        <System.Runtime.InteropServices.DllImportAttribute("Darumaframework.dll", EntryPoint:="rStatusImpressora_DUAL_DarumaFramework", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Public Shared Function rStatusImpressora_DUAL_DarumaFramework() As Integer
        End Function

        ''' <summary>
        ''' Each instance creates its own DarumaFW object here, before any other member can run.
        ''' </summary>
        Public Sub New()
            fw = New DarumaFW
        End Sub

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
        ''' All three AbrirGerencial overloads ignore their argument and only call AbrirPorta, so
        ''' every report opening runs the whole registration sequence and status read again.
        ''' </summary>
        Public Sub AbrirGerencial() Implements IECF.AbrirGerencial
            AbrirPorta()
        End Sub

        Public Sub AbrirGerencial(indice As Short) Implements IECF.AbrirGerencial
            AbrirPorta()
        End Sub

        Public Sub AbrirGerencial(tipoGerencial As Tipos.Gerenciais) Implements IECF.AbrirGerencial
            AbrirPorta()
        End Sub

        ''' <summary>
        ''' The steps run in a fixed order: product, port, speed, thermal setting, then status. A
        ''' failing step only shows a message box and does not stop the sequence, so the later steps
        ''' still run. Several boxes can appear in one call, one for each failing step.
        ''' ImprimirLinhaRelatorio and FecharRelatorio do not register anything themselves, so in
        ''' this class AbrirPorta comes before them.
        ''' </summary>
        Public Sub AbrirPorta() Implements IECF.AbrirPorta

            ' The product is registered first, before any of the port settings that follow it.
            retorno = eDefinirProduto_Daruma("DUAL")
            TrataRetornoImpressora(retorno)

            ' The port name is built from the configured number. For example, a
            ' TEF_PortaImpressora of 3 gives "COM3".
            retorno = regPortaComunicacao_DUAL_DarumaFramework("COM" & Global.Mireria.Configuracao.MireriaConfig.TEF_PortaImpressora.ToString)
            TrataRetornoImpressora(retorno)

            ' The configured speed is passed as its string form rather than as a number.
            retorno = regVelocidade_DUAL_DarumaFramework(Global.Mireria.Configuracao.MireriaConfig.TEF_PortaVelocidade.ToString)
            TrataRetornoImpressora(retorno)

            retorno = regTermica_DUAL_DarumaFramework("1")
            TrataRetornoImpressora(retorno)

            ' A code here describes the printer's state after registration. For example, -51 shows
            ' "Impressora sem papel" and -54 shows "Tampa aberta".
            retorno = rStatusImpressora_DUAL_DarumaFramework()
            TrataRetornoImpressora(retorno)
        End Sub

        ''' <summary>
        ''' Turns a native return code into a message for the user. It never throws and never
        ''' returns a value, so callers cannot tell afterwards whether the call succeeded. MsgBox is
        ''' modal and blocks the calling thread until the box is closed.
        ''' </summary>
        Private Sub TrataRetornoImpressora(ByVal iRetorno As Integer)
            ' 1 means success and shows nothing. Every other value, including positive ones such
            ' as 2, falls into the Select Case below.
            If Not iRetorno = 1 Then
                Select Case iRetorno
                    Case 0
                        MsgBox("Impressora desligada", vbInformation, "Daruma")
                    Case -1
                        MsgBox("Erro de atualização de Chave", vbInformation, "Daruma")
                    Case -2
                        MsgBox("Linhas e Colunas inválidas", vbInformation, "Daruma")
                    Case -27
                        MsgBox("Erro generico", vbInformation, "Daruma")
                    Case -4
                        MsgBox("A chave ou Valor no Arquivo do Registro(Registry) não foi encontada", vbInformation, "Daruma")
                    Case -50
                        MsgBox("Impressora OFFLINE", vbInformation, "Daruma")
                    Case -51
                        MsgBox("Impressora sem papel", vbInformation, "Daruma")
                    Case -52
                        MsgBox("Impressora inicializando", vbInformation, "Daruma")
                    Case -54
                        MsgBox("Tampa aberta", vbInformation, "Daruma")
                    Case -99
                        MsgBox("Método não executado, parâmetro inválido", vbInformation, "Daruma")
                    ' Catches every code without its own Case, for example -3 or 2, and shows the
                    ' same generic text for all of them.
                    Case Else
                        MsgBox("Método não executado, erro desconhecido", vbInformation, "Daruma")
                End Select
            End If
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
        ''' This public method has no Implements clause. A call through IECF.AcionarGilhotina goes
        ''' to IECF_AcionarGilhotina instead, and from there to AcionarGilhotina1.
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

        ''' <summary>
        ''' The local String variable hides the retorno field, and the Integer 1 becomes the string
        ''' "1" through implicit conversion.
        ''' </summary>
        Public Function ReceberLeituraX() As String Implements IECF.ReceberLeituraX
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
        ''' Makes no native call, so nothing that AbrirPorta registered is undone here.
        ''' </summary>
        Public Sub FecharPorta() Implements IECF.FecharPorta
            ''Nenhum impacto Verificar
        End Sub

        ''' <summary>
        ''' Sends three CR LF pairs, which feeds three blank lines after the report. The tipo
        ''' argument does not affect what is sent.
        ''' </summary>
        Public Sub FecharRelatorio(tipo As Tipos.TipoRelatorio) Implements IECF.FecharRelatorio
            retorno = iImprimirTexto_DUAL_DarumaFramework(vbCrLf & vbCrLf & vbCrLf, 0)
            Me.TrataRetornoImpressora(retorno)
        End Sub

        ''' <summary>
        ''' Only texto reaches the printer. The parteTexto, tipoDoc and tipoFonteECF arguments do
        ''' not change the output. The text goes out as given, with no line break added, so any line
        ''' ending has to be part of texto.
        ''' </summary>
        Public Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True, Optional tipoDoc As Tipos.TipoRelatorio = Tipos.TipoRelatorio.Gerencial, Optional tipoFonteECF As Tipos.FonteECF.TipoFonte = Tipos.FonteECF.TipoFonte.Padrao) Implements IECF.ImprimirLinhaRelatorio
            retorno = iImprimirTexto_DUAL_DarumaFramework(texto, 0)
            Me.TrataRetornoImpressora(retorno)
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

        ''' <summary>
        ''' Returns this fixed value on every call, whatever the printer's state.
        ''' </summary>
        Public Function VerificarStatusFiscal() As SituacaoFiscal Implements IECF.VerificarStatusFiscal
            Return SituacaoFiscal.ReducaoZPendenteLimiteFiscal
        End Function

        Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements IECF.VerificarStatusCupomFiscalAberto
            'Não implementado no emulador
            Return False
        End Function

        ''' <summary>
        ''' Both the returned string and the side effect on the retorno field come from the constant
        ''' 1.
        ''' </summary>
        Public ReadOnly Property CCF As String Implements IECF_INFORMACOES.CCF
            'nenhum impacto - utilizado para PAF
            Get
                ' CInt(1) is converted to the String "1" on assignment.
                Dim contador As String = CInt(1)
                ' The string "1" converts back to Integer 1, so reading CCF sets the shared
                ' retorno field to 1 as a side effect.
                retorno = contador
                Return contador
            End Get
        End Property

        Public ReadOnly Property CDC As String Implements IECF_INFORMACOES.CDC
            Get
                ' Returns "1", built the same way as in CCF but without touching retorno.
                Dim cdcZ As String = CInt(1)
                Return cdcZ
            End Get
        End Property

        Public ReadOnly Property CNPJUsuario As String Implements IECF_INFORMACOES.CNPJUsuario
            Get
                ' Trim on twenty spaces gives a zero-length string, so callers get "" here rather
                ' than Nothing.
                Dim emp = Space(20)
                Return emp.Trim
            End Get
        End Property

        Public ReadOnly Property CRO As String Implements IECF_INFORMACOES.CRO
            Get
                ' Returns four spaces without trimming. A caller that trims the value gets a
                ' zero-length string.
                Dim contador = Space(4)
                Return contador
            End Get
        End Property

        Public ReadOnly Property CRZ As String Implements IECF_INFORMACOES.CRZ
            Get
                ' Returns four spaces, the same as CRO.
                Dim codigoDaReducaoZ As String = Space(4)
                Return codigoDaReducaoZ
            End Get
        End Property

        ''' <summary>
        ''' This property is not tied to either interface and ignores nomeGerencial. Every call
        ''' returns "1".
        ''' </summary>
        Public ReadOnly Property CER(nomeGerencial As String) As String
            'Não foi testado no simulador
            Get
                Dim retorno As String = CInt(1)
                Return retorno
            End Get
        End Property

        Public ReadOnly Property DadosReducaoZ As ReducaoZ Implements IECF_INFORMACOES.DadosReducaoZ
            'nenhum impacto - utilizado para PAF
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' HoraEmissaoRodape reads this property, so both of them return Date.MinValue.
        ''' </summary>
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

        ''' <summary>
        ''' Rebuilds the current time at whole-second precision. For example, 10:15:30.750 becomes
        ''' 10:15:30.000. The new DateTime has Kind Unspecified instead of Local.
        ''' </summary>
        Public ReadOnly Property DataHoraAtual As Date Implements IECF_INFORMACOES.DataHoraAtual
            Get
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

        ''' <summary>
        ''' Unlike DataHoraAtual, this returns Date.Now unchanged, with its fractional seconds and
        ''' Local kind.
        ''' </summary>
        Public ReadOnly Property DataMovimento As Date Implements IECF_INFORMACOES.DataMovimento
            Get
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

        ''' <summary>
        ''' The three Hora properties return the matching Data property unchanged, so each of them
        ''' gives Date.MinValue.
        ''' </summary>
        Public ReadOnly Property HoraEmissaoRodape As Date Implements IECF_INFORMACOES.HoraEmissaoRodape
            'nenhum impacto - utilizado para PAF
            Get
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

        ''' <summary>
        ''' Nothing assigned to a Char gives the default character U+0000, not a null reference.
        ''' </summary>
        Public ReadOnly Property IAT As Char Implements IECF_INFORMACOES.IAT
            Get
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

        ''' <summary>
        ''' The Integer 1 is converted to "1" because the property type is String.
        ''' </summary>
        Public ReadOnly Property NumeroCupom As String Implements IECF_INFORMACOES.NumeroCupom
            'nenhum impacto - utilizado para PAF
            Get
                Dim numero = CInt(1)
                Return numero
            End Get
        End Property

        ''' <summary>
        ''' NumeroCupomFiscal and NumeroCupomReducao both return NumeroCupom, so each of them yields
        ''' "1".
        ''' </summary>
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
                ' First Up interface's MAC (loopback and tunnel left out) as uppercase hex without
                ' separators. It throws when no such interface is Up, and the result can change when
                ' adapters change state.
                Dim nics = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                For Each nic In nics
                    If nic.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback AndAlso nic.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Tunnel Then
                        Return nic.GetPhysicalAddress.ToString()
                    End If
                Next
                ' This is raised as a plain Exception, so a caller that catches only specific
                ' exception types will not catch it.
                Throw New Exception("Não existe uma conexao de rede válida para essa máquina, favor verificar placa de rede e conectividade com a internet")
            End Get
        End Property

        Public ReadOnly Property NumeroSequencial As Integer Implements IECF_INFORMACOES.NumeroSequencial
            'nenhum impacto - utilizado para PAF
            Get
                'Não tem esse numero na impressora, estou enviando o numero 1
                Dim sequencial = 1
                ' Both NumeroSequencial and NumeroUsuario return 1 on every read.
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
                ' VendaBrutaDiariaAnterior and VendaBrutaDiariaAtual both return zero, as do
                ' GrandeTotal and SubTotalCupomFiscal.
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

        ''' <summary>
        ''' Has an empty body, so calls that reach it through IECF_AcionarGilhotina have no effect.
        ''' </summary>
        Public Sub AcionarGilhotina1()
            ' não há gilhotina neste modelo de impressora
        End Sub

        ''' <summary>
        ''' Has an empty body, so registering a rate here sends nothing to the printer and keeps no
        ''' state.
        ''' </summary>
        Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements IECF.CadastrarAliquota
        End Sub

        ''' <summary>
        ''' Private explicit implementation of IECF.AcionarGilhotina. Calls made through the
        ''' interface land here and are forwarded to AcionarGilhotina1.
        ''' </summary>
        Private Sub IECF_AcionarGilhotina() Implements IECF.AcionarGilhotina
            Me.AcionarGilhotina1()
        End Sub
    End Class

End Namespace

' Implements the fiscal printer interfaces for a plain receipt printer identified by
' RESTAURANTE_GENERICA in its installed name, handling only report text. The constructor resolves
' that printer and the prt.txt path once. ImprimirLinhaRelatorio queues lines in Listatexto, and
' FecharRelatorio writes them to the file, passes it to Printing with the cached printer name in
' Tahoma 8, and empties the queue. Fiscal operations are empty, and the informational properties
' return constants, defaults or Nothing instead of device data.
Imports CalraRio.Mireria.Fiscal.Interface
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Modelos.PAF.Docs


Namespace Fiscal.RestauranteGenerica
Public Class RestauranteGenericaClass
    Implements IECF_INFORMACOES, IECF
    ''' <summary>
    ''' Printer name resolved once by the constructor and reused by every FecharRelatorio call.
    ''' </summary>
    Private mImpressora As String 

    ''' <summary>
    ''' Set by the constructor to prt.txt in the executable folder, the same path the Elgin NIX
    ''' class uses.
    ''' </summary>
    Private arquivo As String

    ''' <summary>
    ''' Lines waiting for FecharRelatorio, which clears the queue whether or not printing succeeds.
    ''' </summary>
    Private Listatexto As New ArrayList

    ''' <summary>
    ''' Replaces prt.txt with one UTF-8 line per queued entry, in queue order.
    ''' </summary>
    Private Sub CriarArquivo(Listatexto As ArrayList)
        ' Deleting first is harmless when the file does not exist, and the non-appending writer
        ' would truncate it anyway.
        IO.File.Delete(arquivo)


        Using objReader As New System.IO.StreamWriter(arquivo, False, Text.Encoding.UTF8)


            For Each texto As Object In Listatexto
                ' Entries are written unchanged, so a line break inside an entry produces extra
                ' printed lines, and a Nothing entry produces an empty line.
                objReader.WriteLine(texto)
            Next

        End Using

    End Sub

    ''' <summary>
    ''' Returns the first installed printer whose name contains RESTAURANTE_GENERICA, ignoring case;
    ''' InStr returns 0 when the name is absent. With no match it throws, so this printer must be
    ''' installed before the class can be built.
    ''' </summary>
    Private Function GetImpressora() As String

        For Each printer As Object In System.Drawing.Printing.PrinterSettings.InstalledPrinters

            If InStr(printer, "RESTAURANTE_GENERICA", CompareMethod.Text) > 0 Then
                Return printer
            End If
        Next

        Throw New Exception("Impressora RESTAURANTE_GENERICA não instalada, instale o driver da impressora")
    End Function

    ''' <summary>
    ''' The printer is resolved before the path is set, so a missing printer aborts construction and
    ''' no instance exists without a printer name.
    ''' </summary>
    Public Sub New()
        mImpressora = GetImpressora()

        arquivo = Global.Mireria.Configuracao.Informacoes.PastaExecutavel & "\prt.txt"


    End Sub


    ''' <summary>
    ''' The cupom, drawer, payment, MFD, memory-report and reduction members that follow have empty
    ''' bodies, so calls to them return immediately.
    ''' </summary>
    Public Sub AbrirCupomFiscal() Implements IECF.AbrirCupomFiscal
    End Sub

    Public Sub AbrirCupomFiscal(cliente As Global.Mireria.DataManager.Modelo.Cliente) Implements IECF.AbrirCupomFiscal
    End Sub

    Public Sub AbrirGaveta() Implements IECF.AbrirGaveta
    End Sub

    ''' <summary>
    ''' Opening a gerencial only calls AbrirPorta, which does nothing; ImprimirLinhaRelatorio does
    ''' not check that one was opened.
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

    Public Sub AbrirPorta() Implements IECF.AbrirPorta
    End Sub

    Public Sub AbrirVinculado(formaPagamento As String, valorFormaPagamento As Decimal, numeroCupom As String) Implements IECF.AbrirVinculado
    End Sub

    Public Sub AcrescentarUmCentavo(Optional numeroItem As Long = 1) Implements IECF.AcrescentarUmCentavo
    End Sub

    Public Sub AcrescentarValorItem(valor As Decimal) Implements IECF.AcrescentarValorItem
    End Sub

    Public Sub AvancarPapel(linhas As Integer, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial) Implements IECF.AvancarPapel
    End Sub

    ''' <summary>
    ''' Separate from the IECF member; AcionarGilhotina1 near the end carries the Implements clause.
    ''' </summary>
    Public Overloads Sub AcionarGilhotina()
    End Sub

    Public Sub CancelarCupom(Optional vendaNaoSalva As Boolean = False) Implements IECF.CancelarCupom
    End Sub

    Public Sub CancelarItem(numeroItem As Integer) Implements IECF.CancelarItem
    End Sub

    Public Sub CancelarItem() Implements IECF.CancelarItem
    End Sub

    Public Sub ConfigurarRelatorios() Implements IECF.ConfigurarRelatorios
    End Sub

    Public Sub EfetuarPagamento(forma As String, valor As Decimal) Implements IECF.EfetuarPagamento
    End Sub

    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirArquivoMFD
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirArquivoMFD
    End Sub

    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date, tipoDownload As Integer) Implements IECF.EmitirArquivoMFD
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer, tipoDownload As Integer) Implements IECF.EmitirArquivoMFD
    End Sub

    Public Sub EmitirDAVGerencial(dados As ArrayList) Implements IECF.EmitirDAVGerencial
    End Sub

    Public Sub EmitirEspelhoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirEspelhoMFD
    End Sub

    Public Sub EmitirEspelhoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirEspelhoMFD
    End Sub

    Public Sub EmitirIdentificacaoPAFECF() Implements IECF.EmitirIdentificacaoPAFECF
    End Sub

    Public Sub EmitirLeituraX() Implements IECF.EmitirLeituraX
    End Sub

    ''' <summary>
    ''' The Integer 1 is converted implicitly, so this returns the string "1".
    ''' </summary>
    Public Function ReceberLeituraX() As String Implements IECF.ReceberLeituraX
        Return 1    

    End Function
    Public Sub EmitirMeiosPagto(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirMeiosPagto
    End Sub

    Public Sub EmitirMemoriaFiscal(dataInicial As Date, dataFinal As Date, simples As Boolean, modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
    End Sub

    Public Sub EmitirMemoriaFiscal(crzInicial As Integer, crzFinal As Integer, simples As Boolean, modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
    End Sub

    Public Sub EmitirMemoriaFiscalAutomatica() Implements IECF.EmitirMemoriaFiscalAutomatica
    End Sub

    Public Sub EmitirReducaoZ() Implements IECF.EmitirReducaoZ
    End Sub

    Public Sub EmitirSangria(valor As Decimal, mensagem As String) Implements IECF.EmitirSangria
    End Sub

    Public Sub EmitirSintegra(dataInicial As Date, dataFinal As Date, Optional registro As Short = 0, Optional convenio As String = "1") Implements IECF.EmitirSintegra
    End Sub

    Public Sub EmitirSuprimento(valor As Decimal, mensagem As String) Implements IECF.EmitirSuprimento
    End Sub

    Public Sub EfetuarDescontoAcrescimoItem(item As String, ad As ItemTipoOperacao, vp As ItemFormaOperacao, valor As Decimal) Implements IECF.EfetuarDescontoAcrescimoItem

    End Sub

    Public Sub FecharPorta() Implements IECF.FecharPorta
    End Sub

    ''' <summary>
    ''' Ignores tipo: every report type is written to prt.txt and printed the same way, and the
    ''' queue is cleared afterward in all cases.
    ''' </summary>
    Public Sub FecharRelatorio(tipo As TipoRelatorio) Implements IECF.FecharRelatorio
        Try
            ' Writing must finish before Printing is given the file path.
            CriarArquivo(Listatexto)
            ' Uses the printer name cached by the constructor, with Tahoma 8 regular; the Printing
            ' object is not kept.
            Dim S = New Printing(arquivo, mImpressora, "Tahoma", 8, FontStyle.Regular)
        Catch ex As Exception
            Throw ex
        Finally
            ' Running in Finally keeps lines from a failed report from leaking into the next one.
            Listatexto.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Only the text is queued; the part, document type and font arguments have no effect here.
    ''' </summary>
    Public Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial, Optional tipoFonteECF As FonteECF.TipoFonte = FonteECF.TipoFonte.Padrao) Implements IECF.ImprimirLinhaRelatorio
        Listatexto.Add(texto)
    End Sub

    Public Sub ImprimirRecebimentoNaoFiscal(totalizador As String, valor As Decimal, forma As String, textoLivre As String) Implements IECF.ImprimirRecebimentoNaoFiscal
    End Sub

    Public Sub IniciarFechamento(desconto As Decimal, acrescimo As Decimal, Optional itensDescontoAcrescimo As List(Of Global.Mireria.DataManager.Modelo.PedidoItem) = Nothing) Implements IECF.IniciarFechamento
    End Sub

    Public Sub TerminarFechamento(msg As ArrayList, Optional cliente As Global.Mireria.DataManager.Modelo.Cliente = Nothing) Implements IECF.TerminarFechamento
    End Sub

    Public Sub VenderItem(ByRef mercadoria As Global.Mireria.DataManager.Modelo.PedidoItem, quebraDecimal As Boolean) Implements IECF.VenderItem
    End Sub

    Public Sub VerificarEstado() Implements IECF.VerificarEstado
    End Sub

    ''' <summary>
    ''' Returns the same pending Z reduction status on every call.
    ''' </summary>
    Public Function VerificarStatusFiscal() As SituacaoFiscal Implements IECF.VerificarStatusFiscal
        Return SituacaoFiscal.ReducaoZPendenteLimiteFiscal
    End Function

    ''' <summary>
    ''' Never reports an open cupom.
    ''' </summary>
    Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements IECF.VerificarStatusCupomFiscalAberto
        Return False
    End Function

    ''' <summary>
    ''' Only CCF assigns this field, storing the Integer form of its "1".
    ''' </summary>
    Dim retorno As Integer
    ''' <summary>
    ''' The literal 1 becomes the String "1", and the assignment to retorno converts it back to the
    ''' Integer 1.
    ''' </summary>
    Public ReadOnly Property CCF As String Implements IECF_INFORMACOES.CCF

        Get
            Dim Cupom As String = 1
            retorno = Cupom
            Return Cupom
        End Get

    End Property

    Public ReadOnly Property CDC As String Implements IECF_INFORMACOES.CDC
        Get
            Dim Cupom As String = 1
            Return Cupom
        End Get
    End Property

    ''' <summary>
    ''' Has no Implements clause; every nomeGerencial yields "1".
    ''' </summary>
    Public ReadOnly Property CER(nomeGerencial As String) As String
        Get
            Return 1
        End Get

    End Property

    ''' <summary>
    ''' Space(20).Trim yields an empty string, while CRO and CRZ keep their four spaces.
    ''' </summary>
    Public ReadOnly Property CNPJUsuario As String Implements IECF_INFORMACOES.CNPJUsuario
        Get
            Dim CNPJ As String

            CNPJ = Space(20)

            Return CNPJ.Trim

        End Get
    End Property
    Public ReadOnly Property CRO As String Implements IECF_INFORMACOES.CRO
        Get

            Dim contadorCRO As String
            contadorCRO = Space(4)

            Return contadorCRO
        End Get
    End Property

    Public ReadOnly Property CRZ As String Implements IECF_INFORMACOES.CRZ
        Get

            Dim contadorCRZ As String
            contadorCRZ = Space(4)

            Return contadorCRZ
        End Get


    End Property
    ''' <summary>
    ''' Nothing here and in the similar getters below means Nothing for reference types and the
    ''' default for value types: the zero Date, 0 for Decimal and the null Char.
    ''' </summary>
    Public ReadOnly Property DadosReducaoZ() As ReducaoZ Implements IECF_INFORMACOES.DadosReducaoZ
        Get

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DataEmissaoRodape As Date Implements IECF_INFORMACOES.DataEmissaoRodape
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DataEmissaoZ As Date Implements IECF_INFORMACOES.DataEmissaoZ
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Drops fractions of a second by rebuilding the value from its parts; for example 09:30:15.250
    ''' becomes 09:30:15.000. The value is returned through assignment to the property name.
    ''' </summary>
    Public ReadOnly Property DataHoraAtual As Date Implements IECF_INFORMACOES.DataHoraAtual
        Get
            Dim agora As Date = Date.Now
            Dim ano As Integer = agora.Year
            Dim mes As Integer = agora.Month
            Dim dia As Integer = agora.Day

            Dim hora As Integer = agora.Hour
            Dim minuto As Integer = agora.Minute
            Dim segundo As Integer = agora.Second

            DataHoraAtual = New DateTime(ano, mes, dia, hora, minuto, segundo)

        End Get
    End Property

    Public ReadOnly Property DataInstalacaoSB As Date Implements IECF_INFORMACOES.DataInstalacaoSB
        Get
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Gives the current date and time of day, while DataMovimentoRZ gives the default date.
    ''' </summary>
    Public ReadOnly Property DataMovimento As Date Implements IECF_INFORMACOES.DataMovimento
        Get
            Return Date.Now
        End Get
    End Property

    Public ReadOnly Property DataMovimentoRZ As Date Implements IECF_INFORMACOES.DataMovimentoRZ
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property GNF As String Implements IECF_INFORMACOES.GNF
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Nothing held in an Object converts to 0 when returned as Decimal.
    ''' </summary>
    Public ReadOnly Property GrandeTotal As Decimal Implements IECF_INFORMACOES.GrandeTotal
        Get
            Dim vendabrutaatual = Nothing
            Return vendabrutaatual
        End Get
    End Property

    Public ReadOnly Property GRG As String Implements IECF_INFORMACOES.GRG
        Get

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Each Hora property mirrors the matching Data property and so returns the same default date.
    ''' </summary>
    Public ReadOnly Property HoraEmissaoRodape As Date Implements IECF_INFORMACOES.HoraEmissaoRodape
        Get
            Return DataEmissaoRodape
        End Get
    End Property

    Public ReadOnly Property HoraEmissaoZ As Date Implements IECF_INFORMACOES.HoraEmissaoZ
        Get
            Return DataEmissaoZ
        End Get
    End Property

    Public ReadOnly Property HoraInstalacaoSB As Date Implements IECF_INFORMACOES.HoraInstalacaoSB
        Get
            Return DataInstalacaoSB
        End Get
    End Property

    Public ReadOnly Property IAT As Char Implements IECF_INFORMACOES.IAT
        Get

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InscricaoEstadualUsuario As String Implements IECF_INFORMACOES.InscricaoEstadualUsuario
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property MarcaECF As String Implements IECF_INFORMACOES.MarcaECF
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property MFAdicional As String Implements IECF_INFORMACOES.MFAdicional
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ModeloECF As String Implements IECF_INFORMACOES.ModeloECF
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fixed at "1"; the two NumeroCupom variants below read this property.
    ''' </summary>
    Public ReadOnly Property NumeroCupom As String Implements IECF_INFORMACOES.NumeroCupom
        Get
            Return 1
        End Get
    End Property
    Public ReadOnly Property NumeroCupomFiscal As String Implements IECF_INFORMACOES.NumeroCupomFiscal
        Get
            Return NumeroCupom
        End Get
    End Property

    Public ReadOnly Property NumeroCupomReducao As String Implements IECF_INFORMACOES.NumeroCupomReducao
        Get
            Return NumeroCupom
        End Get
    End Property
    ''' <summary>
    ''' Uses the first interface, in GetAllNetworkInterfaces order, that is up and is not loopback
    ''' or tunnel. It returns that interface's physical address as hex digits without separators,
    ''' and throws when no such interface exists.
    ''' </summary>
    Public ReadOnly Property NumeroFabricacao As String Implements IECF_INFORMACOES.NumeroFabricacao
        Get
            For Each nic As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                If nic.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> System.Net.NetworkInformation.NetworkInterfaceType.Loopback AndAlso nic.NetworkInterfaceType <> System.Net.NetworkInformation.NetworkInterfaceType.Tunnel Then
                    Return nic.GetPhysicalAddress().ToString() 'retorna o mac da primeira interface ativa
                End If
            Next
            Throw New Exception("Não existe uma conexao de rede válida para essa máquina, favor verificar placa de rede e conectividade com a internet")
        End Get

    End Property

    ''' <summary>
    ''' Constant 1, like NumeroUsuario.
    ''' </summary>
    Public ReadOnly Property NumeroSequencial As Integer Implements IECF_INFORMACOES.NumeroSequencial
        Get
            Return 1

        End Get
    End Property

    Public ReadOnly Property NumeroUsuario As Integer Implements IECF_INFORMACOES.NumeroUsuario
        Get

            Return 1
        End Get
    End Property

    Public ReadOnly Property SubTotalCupomFiscal As Decimal Implements IECF_INFORMACOES.SubTotalCupomFiscal
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TipoECF As String Implements IECF_INFORMACOES.TipoECF
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property VendaBrutaDiariaAnterior As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAnterior
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property VendaBrutaDiariaAtual As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAtual
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property VersaoSB As String Implements IECF_INFORMACOES.VersaoSB
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Any read throws NotImplementedException.
    ''' </summary>
    Public ReadOnly Property InscricaoMunicipal As String Implements IECF_INFORMACOES.InscricaoMunicipal
        Get
            Throw New NotImplementedException

        End Get
    End Property


    ''' <summary>
    ''' This is the IECF.AcionarGilhotina implementation; its body does nothing.
    ''' </summary>
    Public Sub AcionarGilhotina1() Implements IECF.AcionarGilhotina
        'skip
    End Sub

    ''' <summary>
    ''' Registering an aliquota has no effect in this class.
    ''' </summary>
    Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements IECF.CadastrarAliquota
        'skip
    End Sub

End Class
End Namespace

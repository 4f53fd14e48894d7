' Drives a receipt printer through the HPRTP library: each job opens the port named by PortaIP,
' writes raw command bytes and text, and closes the port again. The main Imprimir overload builds
' formatted text in a StringBuilder with GetTextoFormatado. It flushes that text through the
' ComandoTX overloads whenever an image or QR code has to be interleaved, then sends a closing
' command. Open and write results use 1 for success and 0 for failure, and TratarRetorno turns a 0
' into an exception. The logo is kept in printer memory: CarregarLogoMarca stores it, and
' ImprimirLogoMarca or ImprimirImagemMemoria print it through a second printer instance on the
' same port.
Imports System.Drawing
Imports PrintManager.PrintManager.[Interface]
Imports Mireria.Configuracao

Namespace PrintManager.Modelos.Elgin
Public Class ElginHPRTP
    Implements IImpressora
    ''' <summary>
    ''' Shared connection used by every job except the logo routines; its port is open only between
    ''' IniciaPorta and PortClose.
    ''' </summary>
    Private mPrinterHPRTPrinter As HPRTP.HPRTPrinter = New HPRTP.HPRTPrinter("I9")
    ''' <summary>
    ''' Last status from IniciaPorta or ComandoTX, in the 1-success, 0-failure convention that
    ''' TratarRetorno checks.
    ''' </summary>
    Private ret As Decimal
    ''' <summary>
    ''' Serializes whole print jobs so two callers never interleave bytes on the shared port.
    ''' </summary>
    Private ReadOnly bloqueioImpressao As New Object
    Public Event ImpressaoFinalizada As IImpressora.ImpressaoFinalizadaEventHandler Implements IImpressora.ImpressaoFinalizada
    ''' <summary>
    ''' Inverts the library's convention: PortOpen answers 0 on success, which becomes 1 after the
    ''' printer is initialized; a nonzero answer or any exception becomes 0.
    ''' </summary>
    Private Function IniciaPorta(ByVal mPorta As String) As Integer

        Try
            If mPrinterHPRTPrinter.PortOpen(mPorta) = 0 Then

                mPrinterHPRTPrinter.Initialize()
                Return 1
            End If

            Return 0
        Catch ex As Exception
        Return 0
        End Try
    End Function

    Private Function ComandoTX(ByVal buffer As String, ByVal tam As Integer) As Integer

        Try
            ' Sends the string as ASCII bytes, so characters outside ASCII do not survive;
            ' Imprimir uses it only for short command strings.
            mPrinterHPRTPrinter.DirectIO(System.Text.Encoding.ASCII.GetBytes(buffer), System.Text.Encoding.ASCII.GetBytes(0), 0, 0)

            Return 1

        Catch ex As Exception

            Return 0

        End Try

    End Function

    'Comando para enviar buffer de tamanho variavel para a porta de comunicação.
    Private Function ComandoTX(ByVal buffer As String) As Integer

        Try

            ' Encodes with the IBM860 code page so accented text reaches the printer as single
            ' bytes; any failure, including an unavailable code page, returns 0 instead of
            ' throwing.
            Dim utf8 As System.Text.Encoding = System.Text.Encoding.GetEncoding("IBM860")

            ComandoTX(utf8.GetBytes(buffer))

            Return 1

        Catch ex As Exception
            Return 0
        End Try

    End Function

    'Comando para enviar buffer de tamanho variavel para a porta de comunicação.
    Private Function ComandoTX(ByVal arrayBuffer() As Byte) As Integer

        Try

            ' Every byte send ends here; exceptions from DirectIO are turned into 0, so only
            ' callers that pass the result to TratarRetorno see the failure.
            mPrinterHPRTPrinter.DirectIO(arrayBuffer, System.Text.Encoding.ASCII.GetBytes(0), 0, 0)

            Return 1

        Catch ex As Exception

            Return 0

        End Try

    End Function
    ''' <summary>
    ''' The port PortaIP names: a value longer than two characters is the full port string, a
    ''' shorter one a COM number ("3" opens "COM3").
    ''' </summary>
    Private Function NomePorta() As String
        Return If(PortaIP.Length > 2, PortaIP, $"COM{PortaIP}")
    End Function

    Public Sub AcionarGaveta() Implements IImpressora.AcionarGaveta
        ' The open result is stored in ret but not passed to TratarRetorno, so a port that fails
        ' to open raises nothing here.
        ret = IniciaPorta(NomePorta())
        Dim intArray = {27, 112, 0, 10, 10} 'GAVETA 1

        ComandoTX(intTobyte(intArray))
        mPrinterHPRTPrinter.PortClose()
    End Sub

    Public Sub Imprimir(Documento As List(Of LinhaImpressao), Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
        Me.Imprimir(Documento, Nothing, ImprimirLogo)
    End Sub

    Public Sub Imprimir(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho), Optional ImprimirLogo As Boolean = False, Optional QuantidadeCaracteresImprimiveis As Integer = 54) Implements IImpressora.Imprimir
        ' Steps run in a fixed order: open and check the port, send the setup commands, then the
        ' optional logo, header, body lines and final command, and finally close; the lock covers
        ' all of them.
        Try
            SyncLock bloqueioImpressao

                Dim strData As New System.Text.StringBuilder
                ret = IniciaPorta(NomePorta())

                ' A failed open throws here, before anything is buffered or sent.
                TratarRetorno(ret)

                Dim intArray = {27, 51, 1}
                ComandoTX(intTobyte(intArray))
                Dim intArray1 = {29, 76, 0, 0}

                ComandoTX(intTobyte(intArray1))

                ' The logo prints only when the configuration names one and the caller asks for
                ' it; ImprimirImagemMemoria reopens the shared port afterwards.
                If MireriaConfig.PMLogo <> String.Empty Then
                    If ImprimirLogo Then
                        ImprimirImagemMemoria()
                    End If
                End If



                ' Header lines are formatted like body lines and go ahead of them in the same
                ' buffer.
                If MireriaConfig.PMImprimirCabecalho Then
                    If Cabecalho IsNot Nothing Then
                        For Each Item In Cabecalho

                            Dim textoFormatado = GetTextoFormatado(Item.Texto, Item.Formatacao.Fonte.Size, Item.Formatacao.Estilo, Item.Alinhamento)
                            strData.AppendLine(textoFormatado)

                        Next
                    End If
                End If

                For Each Item In Documento

                    ' An empty or null text becomes a single space, so the line still carries its
                    ' formatting commands.
                    Dim textoFormatado As String = GetTextoFormatado(IIf(String.IsNullOrEmpty(Item.Texto), " ", Item.Texto), Item.Formatacao.Fonte.Size, Item.Formatacao.Estilo, Item.Alinhamento)

                    strData.AppendLine(textoFormatado)

                    ' Buffered text is flushed before the image so the paper keeps the document
                    ' order; a new builder then collects the lines after it.
                    If Item.Imagem IsNot Nothing Then
                        ComandoTX(strData.ToString)
                        strData = New System.Text.StringBuilder
                        ImprimirImagem(Item.Imagem)
                    End If

                    If Item.QRCode <> String.Empty Then
                        ComandoTX(strData.ToString)
                        strData = New System.Text.StringBuilder

                        ' Centers the QR code; the matching command after ImprimirQRCode sets
                        ' alignment back to its left value for the output that follows.
                        ret = ComandoTX($"{Chr(&H1B)}a{Chr(&H1)}", Len($"{Chr(&H1B)}a{Chr(&H1)}"))
                        TratarRetorno(ret)

                        ImprimirQRCode(Item.QRCode)

                        ret = ComandoTX($"{Chr(&H1B)}a{Chr(&H0)}", Len($"{Chr(&H1B)}a{Chr(&H0)}"))
                        TratarRetorno(ret)
                    End If

                Next

                ' Text after the last image or QR code is still in the buffer and goes out here.
                ComandoTX(strData.ToString)


                Dim outputString = $"{Chr(&H1D)}VA{Chr(&HB)}"
                ret = ComandoTX(outputString, Len(outputString))
                TratarRetorno(ret)

                ' The library answers 0 for a port closed without fault, as for one opened in IniciaPorta.
                ret = If(mPrinterHPRTPrinter.PortClose() = 0, 1, 0)
                TratarRetorno(ret)

            End SyncLock
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub ImprimirQRCode(ByVal Strdata As String)

        ' The length field counts the data plus three bytes and is sent low byte first: a
        ' 300-character text gives 303, so m_nL = 303 And 255 = 47 and m_nH = 303 >> 8 = 1.
        Dim store_len As Integer = Strdata.Length + 3
        Dim m_nH As Byte = 0
        Dim m_nL As Byte = 0
        m_nL = CByte(store_len And &HFF)
        m_nH = CByte(store_len >> 8 And &HFF)


        Dim intArray = {27, 97, 0}
        ComandoTX(intTobyte(intArray))

        Dim intArray1 = {29, 76, 0, 0}
        ComandoTX(intTobyte(intArray1))

        Dim intArray2 = {27, 97, 1}
        ComandoTX(intTobyte(intArray2))
        Dim intArray3 = {29, 40, 107, 4, 0, 49, 65, 50, 0}
        ComandoTX(intTobyte(intArray3))
        Dim intArray4 = {29, 40, 107, 3, 0, 49, 67, 5}
        ComandoTX(intTobyte(intArray4))
        Dim intArray5 = {29, 40, 107, 3, 0, 49, 69, 48}
        ComandoTX(intTobyte(intArray5))
        ' Header built from m_nL and m_nH; the data itself follows right after, in the IBM860
        ' encoding.
        Dim arrayComando = {29, 40, 107, m_nL, m_nH, 49, 80, 48}

        ComandoTX(intTobyte(arrayComando))
        ComandoTX(Strdata)
        '//函数功能：打印QR二维码
        Dim intArray6 = {29, 40, 107, 3, 0, 49, 81, 48}
        ComandoTX(intTobyte(intArray6))
        ' Three line feeds move the printed code clear of the next output.
        ComandoTX(vbLf)
        ComandoTX(vbLf)
        ComandoTX(vbLf)
    End Sub

    ''' <summary>
    ''' Any value other than 0 passes; 0 throws with the printer name, so the caller can tell which
    ''' printer failed.
    ''' </summary>
    Public Sub TratarRetorno(iRetorno As Integer)
        If iRetorno = 0 Then
            Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Impressora {NomeImpressora} está em erro, favor verificar a impressora")
        End If
    End Sub

    ''' <summary>
    ''' CByte throws an OverflowException for any value outside 0 to 255, so the command tables must
    ''' hold byte values only.
    ''' </summary>
    Public Function intTobyte(data As Integer()) As Byte()
        Dim newData() As Byte = data.Select(Function(x) CByte(x)).ToArray

        Return newData
    End Function

    ''' <summary>
    ''' Wraps the text in three layers: style innermost, then size, then alignment outermost, so the
    ''' alignment command reaches the printer first.
    ''' </summary>
    Private Function GetTextoFormatado(ByVal textoLinha As String, Tamanho As Integer, Estilo As FontStyle, Alinhamento As Enums.TipoAlinhamento) As String

        Select Case Estilo
            Case FontStyle.Bold
                ' Only bold changes the output, and the bold-off command after the text keeps
                ' later lines from inheriting it; other styles leave the text as it is.
                textoLinha = $"{Chr(&H1B)}E{Chr(&H1)}{textoLinha}{Chr(&H1B)}E{Chr(&H0)}"
            Case FontStyle.Italic

            Case FontStyle.Regular

            Case FontStyle.Strikeout

            Case FontStyle.Underline

        End Select

        ' Font size picks one of three print modes: 8 falls in 1 to 9, 10 or 11 in the second, and
        ' 12 or anything else, including 0, in the last.
        Select Case Tamanho
            Case 1 To 9
                textoLinha = $"{Chr(&H1B)}!{Chr(&H1)}{textoLinha}{String.Empty}"
            Case 10 To 11
                textoLinha = $"{Chr(&H1B)}!{Chr(&H0)}{textoLinha}{String.Empty}"
            Case Else
                textoLinha = $"{Chr(&H1B)}!{Chr(&H10)}{textoLinha}{String.Empty}"
        End Select

        Select Case Alinhamento

            Case Enums.TipoAlinhamento.CENTRALIZADO
                textoLinha = $"{Chr(&H1B)}a{Chr(&H1)}{textoLinha}{String.Empty}"
            Case Enums.TipoAlinhamento.DIREITA
                textoLinha = $"{Chr(&H1B)}a{Chr(&H2)}{textoLinha}{String.Empty}"
            Case Else
                textoLinha = $"{Chr(&H1B)}a0{textoLinha}{String.Empty}"

        End Select

        Return textoLinha
    End Function

    Public Sub Imprimir(Documento As System.Text.StringBuilder, tamanhoFonte As Integer, Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
        ' Splits on carriage returns and drops line feeds, so "A" CR LF "B" becomes the lines "A"
        ' and "B"; each line gets Tahoma at tamanhoFonte, regular style and no header.
        Dim DocumentoLista As New List(Of LinhaImpressao)
        Dim linhas = Documento.ToString.Split(Chr(&HD))
        For Each item In linhas
            Dim linhaImpressao As New LinhaImpressao
            linhaImpressao.Texto = item.Replace(vbLf, String.Empty)
            linhaImpressao.Formatacao = New FormatacaoLinhaImpressao
            linhaImpressao.Formatacao.Fonte = New Font("Tahoma", tamanhoFonte)
            linhaImpressao.Formatacao.Estilo = Nothing
            linhaImpressao.Formatacao.Estilo = FontStyle.Regular
            DocumentoLista.Add(linhaImpressao)
        Next

        Imprimir(DocumentoLista, ImprimirLogo)

    End Sub

    Private Sub ImprimirImagem(mImagem As Image)
        ' Writes a bitmap copy of the image to tmp.bmp in the current directory, replacing any
        ' earlier copy.
        Dim caminhoCompleto = $"{System.IO.Directory.GetCurrentDirectory}\tmp.bmp"

        Using novaImagem As Bitmap = New Bitmap(mImagem)
            novaImagem.Save(caminhoCompleto, System.Drawing.Imaging.ImageFormat.Bmp)
        End Using
    End Sub

    Public Function TestarConexao() As Boolean Implements IImpressora.TestarConexao
        Dim tstConexao As Integer
        ' Opens and then closes the shared port; IniciaPorta answers 1 on success, which reaches
        ' Case Else and returns True, and 0 returns False.
        tstConexao = IniciaPorta(NomePorta())


        mPrinterHPRTPrinter.PortClose()

        Dim test_err(5) As Byte

        Select Case tstConexao
            Case 0
                Return False
            Case 79
                Return False

            Case 68
                Return False

            Case 40
                Return False
            Case Else
                Return True
        End Select

    End Function

    Public Property NomeImpressora As String Implements IImpressora.NomeImpressora

    Public Property Fabricante As Mireria.Configuracao.Enuns.PMDLLFabricante Implements IImpressora.Fabricante

    Public Property Modelo As String Implements IImpressora.Modelo

    Public Property PortaIP As String Implements IImpressora.PortaIP

    Public Property PortaVelocidade As String Implements IImpressora.PortaVelocidade

    Public Sub SalvarConfiguracao() Implements IImpressora.SalvarConfiguracao

    End Sub

    Public ReadOnly Property QuantidadeCaracteresImprimiveis As Integer Implements IImpressora.QuantidadeCaracteresImprimiveis
        Get
            ' Line width in characters depends on Modelo: "I9" gives 64, and any other value,
            ' including Nothing, gives 66.
            Select Case Modelo
                Case "I9"
                    Return 64
                Case Else
                    Return 66
            End Select
        End Get
    End Property

    Public Function CarregarLogoMarca(caminhoImagem As String) As Boolean Implements IImpressora.CarregarLogoMarca

        ' Opens its own connection at 19200 baud and stores the file in printer memory; returns
        ' False when the file is missing or the port does not open.
        If FileIO.FileSystem.FileExists(caminhoImagem) Then

            Dim printer As HPRTP.Printer.HPRTPrinter = New HPRTP.Printer.HPRTPrinter("I9")
            Dim port_option As String = $"{NomePorta()},BAUDRATE_19200"
            Dim ret = 1

            'Definir comporta de conexão

            printer.Model = "I9"
            'Abrir comporta
            If (printer.PortOpen(port_option) = 0) Then

                'Selecionar espaçammento minimo entre linhas.
                printer.SetTextLineSpacing(0)

                'Converter entrada de dados inteira em uma matriz de byte da área de armazenamento

                Dim param_data As Byte
                Dim intArray = BitConverter.GetBytes(ret)
                param_data = intArray(0)
                ' Uses the same key pair that PrintNVImage(49, &H31) reads in the print routines,
                ' since 49 equals &H31.
                printer.DefineNVImage(caminhoImagem, &H31, &H31)
                printer.PortClose()
                Return True
            Else 'Falha na comeão da comporta.
                Return False

            End If
        Else
            Return False
        End If

    End Function

    Public Sub ImprimirLogoMarca() Implements IImpressora.ImprimirLogoMarca


        ' Prints the stored logo on its own connection; nothing is reported when the port does not
        ' open.
        Dim printer As HPRTP.Printer.HPRTPrinter = New HPRTP.Printer.HPRTPrinter("I9")
        Dim port_option As String = $"{NomePorta()},BAUDRATE_19200"
        Dim ret = 1

        'Definir comporta de conexão

        printer.Model = "I9"
        'Abrir comporta
        If (printer.PortOpen(port_option) = 0) Then


            ' 'Converter entrada de dados inteira em uma matriz de byte da área de armazenamento
            Dim param_data As Byte
            Dim intArray = BitConverter.GetBytes(ret)
            param_data = intArray(0)
            printer.PrintNVImage(49, &H31)
            printer.PortClose()

        End If

    End Sub

    Private Sub ImprimirImagemMemoria()
        ' The separate printer instance opens the same COM port, so the shared instance's port is
        ' closed first and opened again after the logo, for the rest of the document.
        mPrinterHPRTPrinter.PortClose()
        Dim printer As HPRTP.Printer.HPRTPrinter = New HPRTP.Printer.HPRTPrinter("I9")
        ' The port at a fixed 19200 baud.
        Dim port_option As String = $"{NomePorta()},BAUDRATE_19200"
        Dim ret = 1

        'Definir comporta de conexão

        printer.Model = "I9"
        'Abrir comporta
        If (printer.PortOpen(port_option) = 0) Then


            ' 'Converter entrada de dados inteira em uma matriz de byte da área de armazenamento
            Dim param_data As Byte
            Dim intArray = BitConverter.GetBytes(ret)
            param_data = intArray(0)
            printer.PrintNVImage(49, &H31)
            printer.PortClose()

        End If
        ' Reopened with the plain port name rather than the 19200 option used for the logo.
        mPrinterHPRTPrinter.PortOpen(NomePorta())


    End Sub

End Class
End Namespace

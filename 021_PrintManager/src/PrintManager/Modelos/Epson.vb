' Drives a receipt printer through native functions exported by InterfaceEpsonNF.dll, behind the
' IImpressora interface. Printing builds one tagged text buffer from header and document lines,
' with each formatted segment ending in a "¢" marker. The buffer is split into chunks and each
' chunk is sent with ImprimeTextoTag. Images and barcodes force the pending text out first, so the
' output keeps the order of the document. The drawer, print and connection-test paths each open
' the port from PortaIP and close it again when they finish.
Imports System.Drawing
Imports PrintManager.PrintManager.Enums
Imports PrintManager.Excecao
Imports PrintManager.PrintManager.Helper
Imports PrintManager.PrintManager.[Interface]
Imports Mireria.Configuracao

Namespace PrintManager.Modelos
Public Class Epson
    Implements IImpressora

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function ConfiguraTaxaSerial(ByVal dwTaxa As String) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function IniciaPorta(ByVal porta As String) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function FechaPorta() As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Private Shared Function AcionaGaveta() As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function Le_Status() As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function PrinterReset() As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function ComandoTX(ByVal comando As String, ByVal tComando As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function LeituraStatusEstendido(A As Byte()) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function AjustaLarguraPapel(width As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function ImprimeBmpEspecial(sFileName As String, dwX As Integer, dwY As Integer, dwAngulo As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function FormataTX(texto As String, TipoLetra As Integer, italico As Integer, sublinhado As Integer, expandido As Integer, enfatizado As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function ImprimeTextoTag(texto As String) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function ImprimeCodigoQRCODE(errorCorrectionLevel As Integer, moduleSize As Integer, codeType As Integer, QRCodeVersion As Integer, encodingModes As Integer, codeQr As String) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function HabilitaEsperaImpressao(espera As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function ImprimeCodigoBarrasCODE128(strCodigo As String) As Integer
    End Function

    <Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll")>
    Public Shared Function ConfiguraCodigoBarras(dwAltura As Integer, dwLargura As Integer, dwHRI As Integer, dwFonte As Integer, dwMargem As Integer) As Integer
    End Function

    ''' <summary>
    ''' Each native call overwrites this return code; a code only stops the job when it is passed to
    ''' TratarRetorno.
    ''' </summary>
    Dim ret As Integer

    ''' <summary>
    ''' Shared, so print jobs from different Epson instances in one process cannot interleave on the
    ''' device.
    ''' </summary>
    Private Shared ReadOnly TravaImpressao As New Object

    Public Event ImpressaoFinalizada As IImpressora.ImpressaoFinalizadaEventHandler Implements IImpressora.ImpressaoFinalizada

    ''' <summary>
    ''' Chunk limit for DividirBufferImpressao. A chunk is closed only after its length already
    ''' exceeds this value, so a chunk that is sent can be longer than the limit.
    ''' </summary>
    Private Const QANTIDADE_MAXIMA_CARACTERES As Long = 7000

    ''' <summary>
    ''' Only a return of exactly zero counts as failure and raises ErroNaImpressaoException naming
    ''' the printer; any other value lets the job continue.
    ''' </summary>
    Sub TratarRetorno(ByVal iRetorno As Integer)
        If iRetorno = 0 Then
            Throw New ErroNaImpressaoException($"Impressora {Me.NomeImpressora} está em erro, favor verificar a impressora")
        End If
    End Sub

    Property NomeImpressora As String Implements IImpressora.NomeImpressora
    Property Fabricante As Mireria.Configuracao.Enuns.PMDLLFabricante Implements IImpressora.Fabricante
    Property Modelo As String Implements IImpressora.Modelo
    Property PortaIP As String Implements IImpressora.PortaIP
    Property PortaVelocidade As String Implements IImpressora.PortaVelocidade

    ''' <summary>
    ''' A PortaIP of three or more characters is passed unchanged, while a shorter one is treated as
    ''' a serial number ("3" becomes "COM3"). A Nothing PortaIP throws on .Length before any port is
    ''' opened.
    ''' </summary>
    Public Sub AcionarGaveta() Implements IImpressora.AcionarGaveta
        If Me.PortaIP.Length > 2 Then
            ret = IniciaPorta($"{Me.PortaIP}")
        Else
            ret = IniciaPorta($"COM{Me.PortaIP}")
        End If
        ret = AcionaGaveta()
        FechaPorta()
    End Sub

    Public Overloads Sub Imprimir(Documento As List(Of LinhaImpressao), Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
        Imprimir(Documento, Nothing, ImprimirLogo)
    End Sub

    ''' <summary>
    ''' The whole job runs under TravaImpressao. On any exception the port is closed and the
    ''' exception is rethrown to the caller.
    ''' </summary>
    Public Overloads Sub Imprimir(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho), Optional ImprimirLogo As Boolean = False, Optional QuantidadeCaracteresImprimiveis As Integer = 54) Implements IImpressora.Imprimir


        SyncLock TravaImpressao
            Try


                Dim mTextoImpressao As New System.Text.StringBuilder


                ' The serial rate is set before the port opens and falls back to "115200" when
                ' PortaVelocidade is Nothing or empty.
                ret = ConfiguraTaxaSerial(If(String.IsNullOrEmpty(Me.PortaVelocidade), "115200", Me.PortaVelocidade))
                If Me.PortaIP.Length > 2 Then
                    ret = IniciaPorta($"{Me.PortaIP}")
                Else
                    ret = IniciaPorta($"COM{Me.PortaIP}")
                End If
                ' Sends the raw three-byte sequence 27, 45, 49, with its length 3, before any text
                ' is sent.
                ret = ComandoTX(Chr(27) & Chr(45) & Chr(49), Len(Chr(27) & Chr(45) & Chr(49)))

                ' The logo tag is buffered only when PMLogo is configured and the caller also
                ' asked for it. It then travels to ImprimeTextoTag with the text that follows.
                If Not Mireria.Configuracao.MireriaConfig.PMLogo = String.Empty Then
                    If ImprimirLogo Then
                        mTextoImpressao.AppendLine("<bmp></bmp>")
                    End If
                End If

                ' Header lines are formatted exactly like body lines. They are skipped entirely
                ' when the configuration turns headers off or Cabecalho is Nothing.
                If Mireria.Configuracao.MireriaConfig.PMImprimirCabecalho Then
                    If Cabecalho IsNot Nothing Then
                        For Each linhaCbc As LinhaCabecalho In Cabecalho
                            mTextoImpressao.AppendLine(GetTextoFormatado(linhaCbc.Texto, linhaCbc.Formatacao.Fonte.Size, linhaCbc.Formatacao.Estilo, linhaCbc.Alinhamento))


                        Next
                    End If
                End If

                Dim indexImpressao As Int64 = 0
                ' Each document line can contribute text, an image, a QR code and a barcode,
                ' processed in that order.
                For Each linhaImpressao In Documento
                    If Not String.IsNullOrEmpty(linhaImpressao.Texto) Then
                        Dim texto = linhaImpressao.Texto

                        ' A text with CR breaks is sent as segments without newlines, followed by
                        ' one CRLF. For example, "A" & vbCr & "B" gives "A…¢B…¢" & vbCrLf, while a
                        ' single-part text gets AppendLine instead. Empty parts are dropped, and
                        ' any LF left after a CR stays in the next part.
                        Dim Linhas = texto.Split(vbCr)
                        For Each linha In Linhas
                            If String.IsNullOrEmpty(linha) Then
                                Continue For
                            End If

                            Dim textoFormatado As String = GetTextoFormatado(linha, linhaImpressao.Formatacao.Fonte.Size, linhaImpressao.Formatacao.Estilo, linhaImpressao.Alinhamento)
                            If Linhas.Length > 1 Then
                                mTextoImpressao.Append(textoFormatado)
                            Else
                                mTextoImpressao.AppendLine(textoFormatado)
                            End If
                        Next
                        If Linhas.Length > 1 Then
                            mTextoImpressao.Append(vbCrLf)
                        End If
                    End If
                    ' The pending buffer is sent as one unchunked call and checked, then replaced.
                    ' This makes the image print after the text that came before it.
                    If linhaImpressao.Imagem IsNot Nothing Then

                        ret = ImprimeTextoTag(mTextoImpressao.ToString())
                        TratarRetorno(ret)

                        mTextoImpressao = New System.Text.StringBuilder

                        ImprimirImagem(linhaImpressao.Imagem)
                    End If
                    ' VB string equality treats Nothing as equal to String.Empty, so a Nothing
                    ' QRCode is skipped too. The code is wrapped centred with correction M and
                    ' module size 5, and stays buffered until the next flush.
                    If Not linhaImpressao.QRCode = String.Empty Then
                        Dim mQRCode As String = linhaImpressao.QRCode

                        mQRCode = $"<ce><qrcode>{mQRCode}<correcao>M</correcao><lmodulo>5</lmodulo></qrcode></ce>"
                        mTextoImpressao.Append(mQRCode)

                    End If

                    ' The buffer is flushed in chunks first, so the barcode lands after the text.
                    ' The barcode is then printed directly with a height of 100 and zeros for the
                    ' other settings.
                    If Not String.IsNullOrEmpty(linhaImpressao.BarCode) Then
                        For Each Linha In DividirBufferImpressao(mTextoImpressao, QANTIDADE_MAXIMA_CARACTERES)
                            ret = ImprimeTextoTag(Linha)
                            TratarRetorno(ret)
                        Next
                        mTextoImpressao.Clear()
                        mTextoImpressao = New System.Text.StringBuilder
                        Dim codigo As String = linhaImpressao.BarCode
                        ret = ConfiguraCodigoBarras(100, 0, 0, 0, 0)
                        ret = ImprimeCodigoBarrasCODE128(codigo)
                    End If

                Next

                ' Two blank lines end the job before the final chunked flush, which always sends
                ' at least one call, even when only these line breaks remain.
                mTextoImpressao.Append(vbCrLf)
                mTextoImpressao.Append(vbCrLf)

                For Each linha In DividirBufferImpressao(mTextoImpressao, QANTIDADE_MAXIMA_CARACTERES)
                    ret = ImprimeTextoTag(linha)
                    TratarRetorno(ret)
                Next


                ' After all text, the two raw bytes 27 and 109 are sent.
                Dim Cmd As String
                Cmd = Chr(27) & Chr(109)
                ret = ComandoTX(Cmd, Len(Cmd))
                ret = FechaPorta()


                FechaPorta()

            Catch ex As Exception
                FechaPorta()
                Throw ex
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Wraps the text in tags, with style innermost and alignment outermost. Only a pure Bold style
    ''' adds &lt;b&gt;, so a combined flag such as Bold Or Italic matches no case. The
    ''' single-precision font size is converted to Integer by rounding. Sizes 1–9 give &lt;c&gt;,
    ''' sizes 10–11 give &lt;c&gt; on "T81" and &lt;n&gt; elsewhere, and any other size, including
    ''' 0, gives &lt;da&gt;. For example, "Total" at size 12, Bold and centred becomes
    ''' "&lt;ce&gt;&lt;da&gt;&lt;b&gt;Total&lt;/b&gt;&lt;/da&gt;&lt;/ce&gt;¢".
    ''' </summary>
    Private Function GetTextoFormatado(textoLinha As String, Tamanho As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento) As String

        Select Case Estilo
            Case FontStyle.Bold
                textoLinha = $"{"<b>"}{textoLinha}{"</b>"}"
            Case FontStyle.Italic
            Case FontStyle.Regular
            Case FontStyle.Strikeout
            Case FontStyle.Underline


        End Select
        Select Case Tamanho
            Case 1 To 9
                textoLinha = $"{"<c>"}{textoLinha}{"</c>"}"
            Case 10 To 11

                If Modelo = "T81" Then
                    textoLinha = $"{"<c>"}{textoLinha}{"</c>"}"
                Else
                    textoLinha = $"{"<n>"}{textoLinha}{"</n>"}"
                End If
            Case Else
                textoLinha = $"{"<da>"}{textoLinha}{"</da>"}"

        End Select

        Select Case Alinhamento
            Case TipoAlinhamento.CENTRALIZADO
                textoLinha = $"{"<ce>"}{textoLinha}{"</ce>"}"
            Case TipoAlinhamento.DIREITA
                textoLinha = $"{"<ad>"}{textoLinha}{"</ad>"}"
        End Select

        ' The "¢" marks where DividirBufferImpressao may cut the buffer. That method also removes
        ' the marker before sending.
        Return textoLinha + "¢"
    End Function
    ''' <summary>
    ''' Each CR-separated line becomes its own regular-style document line, with LFs stripped. The
    ''' list then goes through the overload without a header, so alignment stays at its default.
    ''' </summary>
    Public Overloads Sub Imprimir(Documento As System.Text.StringBuilder, tamanhoFonte As Integer, Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
        Dim mLinhas As New List(Of LinhaImpressao)

        For Each mlinha In Documento.ToString.Split(vbCr)
            Dim linhaImpressao As New LinhaImpressao

            linhaImpressao.Texto = mlinha.Replace(vbLf, String.Empty)
            linhaImpressao.Formatacao = New FormatacaoLinhaImpressao
            ' Only the font size is read later, by GetTextoFormatado; the family name has no
            ' effect on output.
            linhaImpressao.Formatacao.Fonte = New Font("Tahoma", tamanhoFonte)
            linhaImpressao.Formatacao.Estilo = Nothing
            linhaImpressao.Formatacao.Estilo = FontStyle.Regular

            mLinhas.Add(linhaImpressao)
        Next

        Imprimir(mLinhas, ImprimirLogo)
    End Sub
    ''' <summary>
    ''' Overwrites tmp.bmp in the current working directory, then passes that path and the bitmap's
    ''' pixel width and height to ImprimeBmpEspecial at angle 0.
    ''' </summary>
    Private Sub ImprimirImagem(mImagem As Image)
        Dim mDiretorio = $"{IO.Directory.GetCurrentDirectory()}\tmp.bmp"
        Using mBitMap = New Bitmap(mImagem)
            mBitMap.Save(mDiretorio, System.Drawing.Imaging.ImageFormat.Bmp)

            ret = ImprimeBmpEspecial(mDiretorio, mBitMap.Size.Width, mBitMap.Size.Height, 0)
        End Using
    End Sub
    ''' <summary>
    ''' Maps model description strings to numeric codes; any unlisted model falls back to 0, the
    ''' same as the first entry.
    ''' </summary>
    Private Function SelecionarModelo() As Integer
        Select Case Me.Modelo
            Case "MP-20 TH, MP-2000 CI ou MP-2000 TH"
                Return 0
            Case "MP-20 MI, MP-20 CI ou MP-20 S"
                Return 1
            Case "Blocos térmicos (com comunicacao serial DTR/DSR)"
                Return 2
            Case "Bloco 112 mm"
                Return 3
            Case "ThermalKiosk"
                Return 4
            Case "MP-4000 TH"
                Return 5
            Case "MP-4200 TH"
                Return 7
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Return codes 0, 79, 68 and 40 from IniciaPorta mean not connected, and any other code means
    ''' connected. The port is closed before returning in every case.
    ''' </summary>
    Public Function TestarConexao() As Boolean Implements IImpressora.TestarConexao
        Dim conectado As Boolean
        Dim retorno As Integer
        If Me.PortaIP.Length > 2 Then
            retorno = IniciaPorta($"{Me.PortaIP}")
        Else
            retorno = IniciaPorta($"COM{Me.PortaIP}")
        End If
        Select Case retorno
            Case 0
                conectado = False
            Case 79
                conectado = False
            Case 68
                conectado = False
            Case 40
                conectado = False
            Case Else
                conectado = True
        End Select
        FechaPorta()
        Return conectado
    End Function
    Public Sub SalvarConfiguracao() Implements IImpressora.SalvarConfiguracao
    End Sub

    ''' <summary>
    ''' The line width is 56 characters for "T81" and 64 for every other model.
    ''' </summary>
    Public ReadOnly Property QuantidadeCaracteresImprimiveis As Integer Implements IImpressora.QuantidadeCaracteresImprimiveis
        Get
            Select Case Modelo
                Case "T81"
                    Return 56
                Case Else
                    Return 64
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns True without reading caminhoImagem.
    ''' </summary>
    Public Function CarregarLogoMarca(caminhoImagem As String) As Boolean Implements IImpressora.CarregarLogoMarca
        Return True
    End Function
    ''' <summary>
    ''' Sends only the bitmap tag and does not open or close the port itself.
    ''' </summary>
    Public Sub ImprimirLogoMarca() Implements IImpressora.ImprimirLogoMarca
        ImprimeTextoTag("<bmp></bmp>")
    End Sub

    ''' <summary>
    ''' Splits the buffer at "¢" markers and appends segments to the current chunk, closing it after
    ''' an append when its length was already over the limit. Segments are never cut. With a limit
    ''' of 10 and segments of 11, 2 and 2 characters, the first chunk holds 13 characters and the
    ''' last holds 2.
    ''' </summary>
    Public Function DividirBufferImpressao(mLinhas As System.Text.StringBuilder, mTamanoMaximoCaracteres As Long) As List(Of String)
        Dim bufferAtual As New System.Text.StringBuilder
        Dim ListaDeBuffers As New List(Of String)

        ' A trailing marker produces an empty final segment, which appends nothing.
        For Each linhas As String In mLinhas.ToString.Split("¢")
            If bufferAtual.ToString.Length > mTamanoMaximoCaracteres Then
                bufferAtual.Append(linhas)
                ListaDeBuffers.Add(bufferAtual.ToString)
                bufferAtual = New System.Text.StringBuilder
            Else
                bufferAtual.Append(linhas)
            End If

        Next
        ' The last chunk is always added, so an empty buffer still yields one empty string.
        ListaDeBuffers.Add(bufferAtual.ToString)

        bufferAtual.Clear()

        Return ListaDeBuffers
    End Function
End Class
End Namespace

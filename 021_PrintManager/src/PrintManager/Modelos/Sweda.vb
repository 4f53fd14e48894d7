' Drives a receipt printer over a serial port: each public operation opens the port named by
' PortaIP at 115200 baud, 8 data bits, no parity and one stop bit, writes command bytes and text,
' then closes it. The list-based Imprimir turns every line into a string of control prefixes plus
' text and collects these in a buffer. The buffer is flushed before each image or QR code so the
' paper keeps the list's order, and a final command ends the job. All methods share one SerialPort
' field and the ret status field. Only that Imprimir overload holds the lock, so drawer, logo and
' test calls can interleave with it.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Text
Imports PrintManager.PrintManager.Enums
Imports PrintManager.PrintManager.Interface
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns

Namespace PrintManager.Modelos
    'Esta classe é o exemplo de uma classe Printer - Mais Imprimir sendo c#, ou seja, é possivel utilizar sem problemas no C#
    Public Class Sweda
        Implements IImpressora

        ''' <summary>
        ''' Status of the most recent helper call: IniciaPorta and ComandoTX give 1 or 0, and
        ''' FechaPorta always gives 0.
        ''' </summary>
        Dim ret As Integer
        ''' <summary>
        ''' One port object is created on first use and reopened by every operation.
        ''' </summary>
        Private portaSerial As SerialPort
        ''' <summary>
        ''' Serialises the list-based Imprimir so two threads cannot interleave writes or close the
        ''' port under each other.
        ''' </summary>
        Private ReadOnly bloqueioImpressao As New Object

        ''' <summary>
        ''' Shows a message box for any value other than 1 and does nothing for 1.
        ''' </summary>
        Public Sub TratarRetorno(iRetorno As Integer)

            If iRetorno = 1 Then
                Return
            Else
                MsgBox("Erro ao Imprimir o texto, verifique a impressora", vbInformation, "MP2032 DLL")
            End If
        End Sub

        Public Event ImpressaoFinalizada() Implements IImpressora.ImpressaoFinalizada

        Public Property NomeImpressora As String Implements IImpressora.NomeImpressora

        Public Property Fabricante As PMDLLFabricante Implements IImpressora.Fabricante

        Public Property Modelo As String Implements IImpressora.Modelo

        Public Property PortaIP As String Implements IImpressora.PortaIP


        Public Property PortaVelocidade As String Implements IImpressora.PortaVelocidade


        ''' <summary>
        ''' INICIA COMUNICAÇÃO COM PORTA COM
        ''' </summary>
        ''' <param name="mPorta"></param>
        ''' <returns>1 - SUCESSO | 0 - ERRO</returns>
        ''' <remarks></remarks>
        Private Function IniciaPorta(ByVal mPorta As String) As Integer

            ' Any failure, such as a missing or busy port, is caught and reported as 0, not
            ' thrown.
            Try
                If portaSerial Is Nothing Then
                    portaSerial = New SerialPort()
                End If
                With portaSerial
                    ' An already open port is closed first, because its name and settings can only
                    ' be changed while closed.
                    If .IsOpen Then .Close()
                    .PortName = mPorta
                    .BaudRate = "115200"
                    .Parity = Parity.None
                    .DataBits = "8"
                    .StopBits = StopBits.One
                    portaSerial.Open()
                End With
                Return 1
            Catch ex As Exception
                Return 0
            End Try

        End Function

        ''' <summary>
        ''' The string goes out in the port's own encoding, not code page 860.
        ''' </summary>
        Private Function ComandoTX(buffer As String, tam As Integer) As Integer

            Try

                portaSerial.Write(buffer)
                Return 1

            Catch ex As Exception
                Return 0
            End Try
        End Function
        ''' <summary>
        ''' Encodes with IBM code page 860, which uses one byte per character, so byte counts equal
        ''' string lengths.
        ''' </summary>
        Private Function ComandoTX(buffer As String) As Integer

            Try

                Dim iso As Encoding
                iso = Encoding.GetEncoding("IBM860")
                ComandoTX(iso.GetBytes(buffer))

                Return 1

            Catch ex As Exception
                Return 0
            End Try

        End Function

        Private Function ComandoTX(arrayBuffer As Byte()) As Integer
            Try
                portaSerial.Write(arrayBuffer, 0, arrayBuffer.Length)

                Return 1
            Catch ex As Exception
                Return 0
            End Try
        End Function


        ''' <summary>
        ''' FECHA COMUNICAÇÃO COM PORTA COM
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function FechaPorta() As Integer

            ' Unread input is discarded before closing; calling this with no port ever opened
            ' would fail on a null field.
            If portaSerial.IsOpen Then
                portaSerial.DiscardInBuffer()
                portaSerial.Close()
            End If

            Return 0

        End Function

        ''' <summary>
        ''' The port PortaIP names, which must not be Nothing: a value longer than two characters is
        ''' the full port name ("COM12"), a shorter one a port number ("3" becomes "COM3").
        ''' </summary>
        Private Function NomePorta() As String
            Return If(PortaIP.Length > 2, PortaIP, String.Format("COM{0}", PortaIP))
        End Function

        ''' <summary>
        ''' Opens the port, sends one five-byte command and closes again, independent of any print
        ''' job.
        ''' </summary>
        Public Sub AcionarGaveta() Implements IImpressora.AcionarGaveta

            ' A failed open is not checked, and the write that follows returns 0.
            ret = IniciaPorta(NomePorta())

            Dim pulse() As Integer = {&H1B, &H70, &H0, &HA, &HA}

            ComandoTX(intTobyte(pulse))


            FechaPorta()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the header, so nothing from Cabecalho is printed by this route.
        ''' </summary>
        Public Sub Imprimir(Documento As List(Of LinhaImpressao), Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
            Imprimir(Documento, Nothing, ImprimirLogo)
        End Sub

        Public Sub Imprimir(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho), Optional ImprimirLogo As Boolean = False, Optional QuantidadeCaracteresImprimiveis As Integer = 54) Implements IImpressora.Imprimir
            SyncLock bloqueioImpressao
                Try
                    ' The logo runs before this method opens the port, because ImprimirLogoMarca
                    ' opens and closes the port itself and would otherwise close it mid-job.
                    If ImprimirLogo AndAlso MireriaConfig.PMLogo <> String.Empty Then ImprimirLogoMarca()

                    Dim bufferCompartilhado As New StringBuilder

                    ret = IniciaPorta(NomePorta())

                    ' If the port cannot be opened, nothing is sent and an exception is raised.
                    If ret = 0 Then Throw New Global.PrintManager.Excecao.ErroNaImpressaoException(String.Format("Não foi possível abrir a porta {0}", PortaIP))

                    ' These setup bytes go out right after opening, before any text.
                    Dim iInicia() As Integer = {&H1B, &H33, &H1}
                    ComandoTX(intTobyte(iInicia))


                    'INICIO TRANSAÇÃO
                    Dim iMoeda() As Integer = {&H1D, &H4C, &H0, &H0}
                    ComandoTX(intTobyte(iMoeda))

                    ' A header needs both the configuration flag and a non-Nothing list; header
                    ' lines precede the body in the same buffer.
                    If Mireria.Configuracao.MireriaConfig.PMImprimirCabecalho Then
                        If Cabecalho IsNot Nothing Then
                            For Each cabLinha As LinhaCabecalho In Cabecalho
                                Dim TextoLinhaCab As String = GetTextoFormatado(cabLinha.Texto, cabLinha.Formatacao.Fonte.Size(), cabLinha.Formatacao.Estilo, cabLinha.Alinhamento)
                                bufferCompartilhado.AppendLine(TextoLinhaCab)
                            Next
                        End If
                    End If

                    ' Each line gets its control prefixes from GetTextoFormatado and a line break
                    ' from AppendLine; text stays buffered until an image, QR code or the end of
                    ' the list.
                    For Each Linha As LinhaImpressao In Documento
                        Dim TextoLinha As String = GetTextoFormatado(Linha.Texto, Linha.Formatacao.Fonte.Size(), Linha.Formatacao.Estilo, Linha.Alinhamento)
                        bufferCompartilhado.AppendLine(TextoLinha)

                        ' The buffered text, including this line's, is sent before the image and
                        ' the buffer is replaced, so the image follows its own text.
                        If Linha.Imagem IsNot Nothing Then
                            ComandoTX(bufferCompartilhado.ToString())
                            bufferCompartilhado = New StringBuilder
                            ImprimirImagem(Linha.Imagem)
                        End If
                        ' In Visual Basic a Nothing string equals String.Empty here, so lines with
                        ' no QR code are skipped either way.
                        If Linha.QRCode <> String.Empty Then
                            ComandoTX(bufferCompartilhado.ToString())
                            bufferCompartilhado = New StringBuilder
                            ' Same centering sequence GetTextoFormatado uses for CENTRALIZADO; the
                            ' sequence after the QR code resets the alignment.
                            ret = ComandoTX(Chr(27) & "a" & Chr(1), Len(Chr(27) & "a" & Chr(1)))
                            ImprimirQRCode(Linha.QRCode)
                            ret = ComandoTX(Chr(27) & "a" & Chr(0), Len(Chr(27) & "a" & Chr(0)))
                        End If

                    Next


                    ' The remaining text goes out as code page 860, like the text sent before a
                    ' QR code.
                    ComandoTX(bufferCompartilhado.ToString())

                    Dim buffer As String

                    ' Final command of every job, sent after all text through the overload that
                    ' uses the port's own encoding.
                    buffer = Chr(29) & "VA" & Chr(11)

                    ret = ComandoTX(buffer, Len(buffer))
                    ret = FechaPorta()
                Catch ex As Exception
                    Throw ex
                End Try
            End SyncLock

        End Sub

        ''' <summary>
        ''' Assumes the port is already open; it is only called from inside Imprimir.
        ''' </summary>
        Private Sub ImprimirQRCode(Strdata As String)

            ' The data length plus three is split into low and high bytes; for 300 characters, 303
            ' gives low byte 47 and high byte 1.
            Dim tamanho As Integer = Strdata.Length + 3
            Dim tamanhoh As Byte = 0
            Dim tamanhol As Byte = 0

            tamanhol = tamanho And 255
            tamanhoh = (tamanho >> 8) And 255

            ' inicio1 and inicio2 are the byte forms of the alignment sequences that Imprimir
            ' sends around the QR code.
            Dim inicio1() As Integer = {&H1B, &H61, &H0}
            ComandoTX(intTobyte(inicio1))

            Dim iMoeda() As Integer = {&H1D, &H4C, &H0, &H0}
            ComandoTX(intTobyte(iMoeda))

            Dim inicio2() As Integer = {&H1B, &H61, &H1}
            ComandoTX(intTobyte(inicio2))

            Dim posicao() As Integer = {&H1D, &H28, &H6B, &H4, &H0, &H31, &H41, &H32, &H0}
            ComandoTX(intTobyte(posicao))

            Dim tamanhoBarras() As Integer = {&H1D, &H28, &H6B, &H4, &H0, &H31, &H43, &H5}
            ComandoTX(intTobyte(tamanhoBarras))

            Dim correcao() As Integer = {&H1D, &H28, &H6B, &H3, &H0, &H31, &H45, &H30}
            ComandoTX(intTobyte(correcao))

            ' Only this command carries the computed length bytes; the other QR commands have
            ' fixed lengths.
            Dim QRCode() As Integer = {&H1D, &H28, &H6B, tamanhol, tamanhoh, &H31, &H50, &H30}
            ComandoTX(intTobyte(QRCode))

            ' Sent in code page 860, one byte per character, so the byte count agrees with the
            ' length above.
            ComandoTX(Strdata)

            Dim imprimeqrcode() As Integer = {&H1D, &H28, &H6B, &H3, &H0, &H31, &H51, &H30}
            ComandoTX(intTobyte(imprimeqrcode))

            ' Three line feeds advance the paper past the code.
            ComandoTX(Chr(10))
            ComandoTX(Chr(10))
            ComandoTX(Chr(10))

        End Sub

        ''' <summary>
        ''' CByte throws an OverflowException for any value outside 0 to 255; every array in this
        ''' class stays within that range.
        ''' </summary>
        Public Function intTobyte(data() As Integer) As Byte()
            Return data.Select(Function(x) CByte(x)).ToArray()
        End Function

        ''' <summary>
        ''' Prefixes nest: alignment wraps size, which wraps the bold markers, so a bold, 10-point,
        ''' centered line becomes alignment, size, bold-on, text, bold-off.
        ''' </summary>
        Private Function GetTextoFormatado(textoLinha As String, Tamanho As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento) As String

            'Para Formatação de Estilo
            Select Case Estilo
                ' Select compares for equality, so combined styles such as Bold Or Italic match no
                ' case and leave the text unchanged; Italic, Strikeout and Underline also add
                ' nothing.
                Case FontStyle.Regular

                Case FontStyle.Bold
                    textoLinha = String.Format("{0}{1}{2}", Chr(27) & Chr(69) & Chr(1), textoLinha, Chr(27) & Chr(69) & Chr(0))

                Case FontStyle.Italic

                Case FontStyle.Strikeout

                Case FontStyle.Underline


            End Select

            'Para Formatação de Tamanho
            Select Case Tamanho

                ' Font.Size is a Single rounded to Integer, so 9.5 becomes 10 and counts as
                ' normal, while 0, negative values and 12 and up fall to the large case.
                Case 1 To 9     'Fonte pequena
                    textoLinha = String.Format("{0}{1}{2}", Chr(27) & Chr(33) & Chr(1), textoLinha, String.Empty)
                Case 10 To 11   'Fonte normal
                    textoLinha = String.Format("{0}{1}{2}", Chr(27) & Chr(33) & Chr(0), textoLinha, String.Empty)
                Case Else       'Fonte Grande
                    textoLinha = String.Format("{0}{1}{2}", Chr(27) & Chr(33) & Chr(16), textoLinha, String.Empty)

            End Select

            Select Case Alinhamento
                Case TipoAlinhamento.DIREITA
                    textoLinha = String.Format("{0}{1}{2}", Chr(27) & Chr(97) & Chr(2), textoLinha, String.Empty)
                Case TipoAlinhamento.CENTRALIZADO
                    textoLinha = String.Format("{0}{1}{2}", Chr(27) & Chr(97) & Chr(1), textoLinha, String.Empty)
                Case Else
                    textoLinha = String.Format("{0}{1}{2}", Chr(27) & Chr(97) & "0", textoLinha, String.Empty)

            End Select
            Return textoLinha
        End Function

        ''' <summary>
        ''' Splits the text into lines in Tahoma at the given size, regular style, and prints them
        ''' through the list overload without a header.
        ''' </summary>
        Public Sub Imprimir(Documento As StringBuilder, tamanhoFonte As Integer, Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir

            Dim LinhasImpressao As New List(Of LinhaImpressao)
            For Each Linha As String In Documento.ToString().Split(vbCrLf)

                Dim InfoLinha As New LinhaImpressao
                ' Removes any line feed left in a piece after the split.
                InfoLinha.Texto = Linha.Replace(Chr(10), String.Empty)
                InfoLinha.Formatacao = New FormatacaoLinhaImpressao
                InfoLinha.Formatacao.Fonte = New Font("Tahoma", tamanhoFonte)
                InfoLinha.Formatacao.Estilo = Nothing
                InfoLinha.Formatacao.Estilo = FontStyle.Regular
                LinhasImpressao.Add(InfoLinha)

            Next
            Imprimir(LinhasImpressao, ImprimirLogo)

        End Sub


        ''' <summary>
        ''' Only writes the image as tmp.bmp in the current directory, replacing any earlier file;
        ''' nothing goes to the port here.
        ''' </summary>
        Private Sub ImprimirImagem(mImagem As Image)

            Dim mArquivo As String = String.Format("{0}\tmp.bmp", Directory.GetCurrentDirectory)

            Using novaImagem As New Bitmap(mImagem)
                novaImagem.Save(mArquivo, ImageFormat.Bmp)
            End Using

        End Sub

        ''' <summary>
        ''' IniciaPorta only returns 1 or 0, so the result is True exactly when the port could be
        ''' opened; the port is closed again straight away.
        ''' </summary>
        Public Function TestarConexao() As Boolean Implements IImpressora.TestarConexao
            Dim retorno As Integer
            retorno = IniciaPorta(NomePorta())

            FechaPorta()


            Dim buffer(5) As Byte

            Select Case retorno

                Case 0
                    Return False

                Case &H4F        'O
                    Return False
                Case &H44        'D
                    Return False
                Case &H28        '('
                    Return False

            End Select


            Return True
        End Function

        Public Sub SalvarConfiguracao() Implements IImpressora.SalvarConfiguracao
            'Não tem o que salvar esta impressora
        End Sub

        ''' <summary>
        ''' Printable width in characters: 56 for model "SI-300S", 66 for every other model,
        ''' including a Nothing model.
        ''' </summary>
        Public ReadOnly Property QuantidadeCaracteresImprimiveis As Integer Implements IImpressora.QuantidadeCaracteresImprimiveis
            Get
                Select Case Modelo
                    Case "SI-300S"
                        Return 56
                    Case Else
                        Return 66
                End Select

            End Get
        End Property

        ''' <summary>
        ''' Only checks that the file exists; nothing is loaded or sent.
        ''' </summary>
        Public Function CarregarLogoMarca(caminhoImagem As String) As Boolean Implements IImpressora.CarregarLogoMarca
            If FileIO.FileSystem.FileExists(caminhoImagem) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Opens and closes the port itself, so it must run while no job holds the port open.
        ''' </summary>
        Public Sub ImprimirLogoMarca() Implements IImpressora.ImprimirLogoMarca

            ret = IniciaPorta(NomePorta())

            Dim iLogo3() As Integer = {&H1C, &H70, &H0, &H0}
            ComandoTX(intTobyte(iLogo3))

            ret = FechaPorta()
        End Sub

        ''' <summary>
        ''' Writes without opening the port, so the port must already be open when this runs.
        ''' </summary>
        Private Sub ImprimirImagemMemoria()
            Dim iimagem() As Integer = {&H1D, &H28, &H4C, &H4, &H0, &H30, &H40, &H4B, &H43}
            ComandoTX(intTobyte(iimagem))

            Dim idefine() As Integer = {&H1D, &H28, &H4C, &H6, &H0, &H30, &H45, &H0, &H1, &H1, &H1}
            ComandoTX(intTobyte(idefine))
        End Sub
    End Class
End Namespace

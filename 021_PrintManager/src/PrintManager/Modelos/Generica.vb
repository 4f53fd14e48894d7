Imports PrintManager.PrintManager.Controles
Imports PrintManager.PrintManager.[Interface]
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Text
Imports System.Drawing
Imports PrintManager.PrintManager.Enums
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports PdfSharp
Imports Dep
Imports Mireria.Configuracao

Namespace PrintManager.Modelos
    Public Class Generica
        Implements IImpressora

#Region "Atributos"
        Private ret As Integer
        Dim portaSerial As IO.Ports.SerialPort
        Private ReadOnly bloqueioImpressao As New Object
#End Region

        Public Event ImpressaoFinalizada As IImpressora.ImpressaoFinalizadaEventHandler Implements IImpressora.ImpressaoFinalizada

#Region "Propriedades"
        ''' <summary>
        ''' A return code of 1 means success. Any other value shows a message box.
        ''' </summary>
        Public Sub TratarRetorno(iRetorno As Integer)
            Select Case iRetorno
                Case 1
                Case Else
                    MsgBox("Erro ao Imprimir o texto, verifique a impressora", MsgBoxStyle.Information, "MP2032 DLL")
            End Select
        End Sub

        Public Property NomeImpressora As String Implements IImpressora.NomeImpressora
        Public Property Fabricante As Mireria.Configuracao.Enuns.PMDLLFabricante Implements IImpressora.Fabricante
        Public Property Modelo As String Implements IImpressora.Modelo
        Public Property PortaIP As String Implements IImpressora.PortaIP
        Public Property PortaVelocidade As String Implements IImpressora.PortaVelocidade

#End Region


#Region "Métodos"


        ''' <summary>
        ''' Returns 1 when the port opened and 0 on any exception. The port is closed first because
        ''' its name cannot change while it is open.
        ''' </summary>
        Private Function IniciaPorta(mPorta As String) As Integer
            Try
                If portaSerial Is Nothing Then
                    portaSerial = New SerialPort()
                End If

                With portaSerial

                    If .IsOpen Then .Close()
                    .PortName = mPorta
                    .BaudRate = "115200"
                    .Parity = IO.Ports.Parity.None
                    .DataBits = "8"
                    .StopBits = IO.Ports.StopBits.One
                    portaSerial.Open()
                End With
                Return 1
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' The tam argument is not used. SerialPort.Write(String) encodes with the port's own
        ''' Encoding (ASCII by default), not IBM860, which suits the control sequences sent here.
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
        ''' Code page 860 is needed for accented characters. The result of the byte write is
        ''' discarded, so this returns 1 even when that write failed.
        ''' </summary>
        Private Function ComandoTX(buffer As String) As Integer
            Try
                Dim myenc As System.Text.Encoding
                myenc = System.Text.Encoding.GetEncoding("IBM860")
                ComandoTX(myenc.GetBytes(buffer))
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
        ''' Always returns 0, so callers that store this in ret overwrite the earlier result.
        ''' Requires IniciaPorta to have created the port.
        ''' </summary>
        Private Function FechaPorta() As Integer
            If portaSerial.IsOpen Then
                ' Printer replies that were never read are dropped before closing.
                portaSerial.DiscardInBuffer()
                portaSerial.Close()
            End If
            Return 0
        End Function


        ''' <summary>
        ''' The port PortaIP names: a value longer than two characters is the full port name, a
        ''' shorter one a port number ("3" becomes "COM3").
        ''' </summary>
        Private Function NomePorta() As String
            Return If(PortaIP.Length > 2, PortaIP, String.Format("COM{0}", PortaIP))
        End Function

        Public Sub AcionarGaveta() Implements IImpressora.AcionarGaveta
            ret = IniciaPorta(NomePorta())

            ' ESC p on pin 0, with pulse on and off times of 10 units each.
            Dim pAbreGaveta = New Integer() {27, 112, &H0, 10, 10}

            ComandoTX(intTobyte(pAbreGaveta))

            FechaPorta()
        End Sub


        Private Function GetTextoFormatado(textoLinha As String, Tamanho As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento) As String

            ' Bold is switched off again after the text; the other styles add no codes.
            Select Case Estilo
                Case FontStyle.Bold
                    textoLinha = $"{Chr(27) & "E" & Chr(1)}{textoLinha}{Chr(27) & "E" & Chr(0)}"
                    Exit Select
                Case FontStyle.Italic

                    Exit Select
                Case FontStyle.Regular

                    Exit Select
                Case FontStyle.Strikeout

                    Exit Select
                Case FontStyle.Underline

                    Exit Select
            End Select


            ' The font size is rounded to Integer, so 9.5 becomes 10 and prints medium. Above 11
            ' the mode byte 16 doubles the height.
            Select Case Tamanho
                Case 1 To 9
                    textoLinha = $"{Chr(27) & "!" & Chr(1)}{textoLinha}{String.Empty}"

                Case 10 To 11 'MEDIO
                    textoLinha = $"{Chr(27) & "!" & Chr(0)}{textoLinha}{String.Empty}"

                Case Else
                    textoLinha = $"{Chr(27) & "!" & Chr(16)}{textoLinha}{String.Empty}"

            End Select

            ' The alignment code is added last, so it goes out first. For size 8, bold and
            ' centred: ESC a 1, ESC ! 1, ESC E 1, text, ESC E 0.
            Select Case Alinhamento
                Case TipoAlinhamento.CENTRALIZADO
                    textoLinha = $"{Chr(27) & "a" & Chr(1)}{textoLinha}{String.Empty}"
                Case TipoAlinhamento.DIREITA
                    textoLinha = $"{Chr(27) & "a" & Chr(2)}{textoLinha}{String.Empty}"
                Case Else
                    textoLinha = $"{Chr(27) & "a0"}{textoLinha}{String.Empty}"
            End Select


            Return textoLinha


        End Function

        Private Sub ImprimirImagemMemoria()
            Dim vDadosImagemBINRAW = New Integer() {29, 40, 76, 4, 0, 48, 64, 75, 67}
            ComandoTX(intTobyte(vDadosImagemBINRAW))

            'x -> 384, 8 bytes por linha (384/8 bits)
            'y -> 240 linhas da imagem (96/8 bits) - divisível por 8 (ACIMA DE 96há intervalo de 24 pontos, isso é a ejeção parcial
            '1 colocar 0 tem que aterrar, 1-> como está desenhado o pino

            Dim vDadosImagemBINRAW2 = New Integer() {29, 40, 76, 6, 0, 48, 69, 0, 1, 1, 1}
            ComandoTX(intTobyte(vDadosImagemBINRAW2))

            'observar a resolução da impressora para colocar a escala da maneira correta. Nesta resolucão, não colocamos fator de escala.

        End Sub

        ''' <summary>
        ''' Função para imprimir QRCode. Para a imrpessora ESC / POS
        ''' </summary>
        ''' <param name="Strdata"></param>
        Private Sub ImprimirQRCode(Strdata As String)

            'Data store
            '    pL pH Fn Code (text of QR Code), Qty. of codewords digits (pL pH)

            Dim data As Integer = Strdata.Length + 3
            Dim byte1 As Byte = 0
            Dim byte2 As Byte = 0

            ' The GS ( k length counts the three bytes 49, 80, 48 ahead of the text, so 300
            ' characters give 303, sent low byte first as pL=47, pH=1.
            byte1 = data And &HFF
            'Parte menor
            byte2 = data >> 8 And &HFF
            'Parte maior

            'Data store
            'INICIALIZAR
            Dim cmdAlinhamento = New Integer() {&H1B, &H61, 0}
            ComandoTX(intTobyte(cmdAlinhamento))


            'Alinhamento a Esquerda
            Dim cmdEsquerda = New Integer() {&H1D, &H4C, 0, 0}
            ComandoTX(intTobyte(cmdEsquerda))

            'Alinhamento ao Centro [ESC a n]
            Dim cmdCentro = New Integer() {&H1B, &H61, 1}
            ' The left alignment and zero left margin sent above are replaced here by centring for
            ' the QR code.
            ComandoTX(intTobyte(cmdCentro))

            'Comando 01 - n1 50 n2(48(0 - Modo B - 50(1) - Modo A) - 51 - Modo C) n2 - 0 é padrão
            Dim cmdQRCode1 = New Integer() {&H1D, &H28, &H6B, &H4, 0, 49, 65, 50, 0}
            ComandoTX(intTobyte(cmdQRCode1))

            'Comando 02 
            'exemplo 1D 28 6B 03 00 31 43 07(Tamanho do módulo. Opcionalmente define o tamanho do módulo da celular para a imagem do código de barras bidimensional com multiplicação de 1-16 as pontos do tamanho original.Default é 3) 
            Dim cmdQRCode2 = New Integer() {&H1D, &H28, &H6B, &H3, 0, 49, 67, &H5}
            ComandoTX(intTobyte(cmdQRCode2))


            'Comando 03 n (48 Nível de correção de erro 7% - 48(4)) - 49 nível de correção de erro 15% - 50 nível de correção de erro 25% - 51 nível de correção de erro 30%)
            Dim cmdQRCode3 = New Integer() {&H1D, &H28, &H6B, &H3, 0, 49, 69, 48}
            ComandoTX(intTobyte(cmdQRCode3))


            'Realiza a Leitura do QRCode
            Dim cmdQRCode4 = New Integer() {&H1D, &H28, &H6B, byte1, byte2, 49, 80, 48}
            'Todo comando começa com GS ( k <AL + AH> <XXXX>

            ComandoTX(intTobyte(cmdQRCode4))
            ' Sent as IBM860, one byte per character, so the character count used for pL and pH
            ' equals the byte count.
            ComandoTX(Strdata)


            ' Prints the symbol stored by the previous command. The three line feeds then advance
            ' the paper past it.
            Dim cmdQRCode5 = New Integer() {&H1D, &H28, &H6B, &H3, 0, 49, 81, 48}
            ComandoTX(intTobyte(cmdQRCode5))

            ComandoTX(vbLf)
            ComandoTX(vbLf)
            ComandoTX(vbLf)


        End Sub

        ''' <summary>
        ''' CType to Byte throws OverflowException for any value outside 0 to 255.
        ''' </summary>
        Public Function intTobyte(data() As Integer) As Byte()
            Return data.Select(Function(x) CType(x, Byte)).ToArray
        End Function

        Public Sub Imprimir(Documento As List(Of LinhaImpressao), Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
            Imprimir(Documento, Nothing, ImprimirLogo)
        End Sub
        Public Sub Imprimir(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho), Optional ImprimirLogo As Boolean = False, Optional QuantidadeCaracteresImprimiveis As Integer = 54) Implements IImpressora.Imprimir

            Try
                SyncLock bloqueioImpressao
                    If ImprimirLogo AndAlso MireriaConfig.PMLogo <> String.Empty Then ImprimirLogoMarca()
                    Dim sb As New StringBuilder()

                    ret = IniciaPorta(NomePorta())

                    ' A port that cannot be opened ends the call with an ErroNaImpressaoException.
                    If ret = 0 Then
                        Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Não foi possível abrir a porta {PortaIP} da impressora.")
                    End If


                    'Definindo Distância entre Linhas (Linefeed) - ESC 3 30 x/360 = n0 - onde x é a distância entre as linhas
                    Dim cmdDistanciaEntreLinhasStar As Integer() = {27, 51, 1}   '1/360
                    ComandoTX(intTobyte(cmdDistanciaEntreLinhasStar))

                    'ESC / POS
                    ' Atualizar o cabeçalho, para refletir as informações geradas pela impressora Epson
                    'Por ser scalável, o tamanho dáo no mesmo tamanho que o Start sem cabeçalho
                    '<FS><L> - <GS>L<nL><nH>, nL<db0> nH<db1>  db0-db1 padrão (0)
                    ' Start, com cabeçalho. Ele sofre Ajuste. mantém o tamanho - Fonte 7. 
                    ' Epson -> Padrão sem cabeçalho - tamnho de letra 6

                    ' < GS>L  < GS>L<nL><nH> nL<db0> nH<db1> nL<db0> nH<db1>
                    ' 29 76 00000000
                    ' nL<db0>  nH<db1> não é usado
                    Dim cmdDefinirDistanciaHorizontal As Integer() = {29, 76, 0, 0}
                    ComandoTX(intTobyte(cmdDefinirDistanciaHorizontal))

                    'Imprimir Cabeçalho

                    If Mireria.Configuracao.MireriaConfig.PMImprimirCabecalho Then
                        If Cabecalho IsNot Nothing Then
                            For Each item As LinhaCabecalho In Cabecalho
                                Dim _Texto As String = GetTextoFormatado(item.Texto, item.Formatacao.Fonte.Size, item.Formatacao.Estilo, item.Alinhamento)
                                sb.AppendLine(_Texto)
                            Next
                        End If
                    End If

                    For Each item As LinhaImpressao In Documento

                        Dim _Texto As String = GetTextoFormatado(item.Texto, item.Formatacao.Fonte.Size, item.Formatacao.Estilo, item.Alinhamento)
                        sb.AppendLine(_Texto)

                        If item.Imagem IsNot Nothing Then
                            'Imprime o que está sendo trabalhado.
                            ComandoTX(sb.ToString())
                            sb = New StringBuilder()
                            ImprimirImagem(item.Imagem)


                        End If

                        ' A Nothing string compares equal to String.Empty in Visual Basic, so
                        ' lines without a QR code skip this block.
                        If item.QRCode <> String.Empty Then

                            'Imprime o que está sendo trabalhado.
                            ComandoTX(sb.ToString())
                            sb = New StringBuilder()

                            'Modificar o Alinhamento
                            ret = ComandoTX(Chr(&H1B) & "a" & Chr(1), Len(Chr(&H1B) & "a" & Chr(1)))

                            ImprimirQRCode(item.QRCode)

                            ret = ComandoTX(Chr(&H1B) & "a" & Chr(0), Len(Chr(&H1B) & "a" & Chr(0)))

                        End If

                    Next


                    ComandoTX(sb.ToString())

                    ' GS V 65 feeds the paper by 11 units and then cuts.
                    Dim CMD_Corta As String = Chr(29) & "VA" & Chr(11)
                    ret = ComandoTX(CMD_Corta, Len(CMD_Corta))

                    ret = FechaPorta()

                End SyncLock

            Catch ex As Exception
                Throw ex
            End Try


        End Sub

        Public Sub Imprimir(Documento As StringBuilder, tamanhoFonte As Integer, Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
            Dim linhas As New List(Of LinhaImpressao)()

            ' Splitting on CR and then removing LF handles CRLF line ends. Text with LF only
            ' becomes a single line with its breaks removed.
            For Each linha As String In Documento.ToString().Split(ControlChars.Cr)
                Dim item As New LinhaImpressao()
                item.Texto = linha.Replace(vbLf, String.Empty)
                item.Formatacao = New FormatacaoLinhaImpressao()
                item.Formatacao.Fonte = New Font("Tahoma", tamanhoFonte)
                item.Formatacao.Estilo = Nothing
                item.Formatacao.Estilo = FontStyle.Regular
                linhas.Add(item)
            Next

            ' This goes to the overload without a header, so every line is left-aligned and uses
            ' only the font size.
            Imprimir(linhas, ImprimirLogo)
        End Sub

        Private Sub ImprimirImagem(mImagem As Image)
            Dim caminhoImagem As String
            ' Saves the image as tmp.bmp in the current directory, replacing any earlier file.
            ' Nothing is sent to the printer here.
            caminhoImagem = String.Format("{0}\tmp.bmp", IO.Directory.GetCurrentDirectory)
            Using imagem = New Bitmap(mImagem)
                imagem.Save(caminhoImagem, ImageFormat.Bmp)
            End Using
        End Sub


        ''' <summary>
        ''' True only means the port could be opened and closed. No status is read from the printer.
        ''' </summary>
        Public Function TestarConexao() As Boolean Implements IImpressora.TestarConexao

            Dim resultado As Integer
            resultado = IniciaPorta(NomePorta())

            FechaPorta()

            Dim Status(5) As Byte


            Select Case resultado

                Case 0
                    Return False
                Case 79 'Erro - Impressora Offline/Com defeito Invalido
                    Return False
                Case 68 'Erro - Gaveta Tampa Aberta
                    Return False
                Case 40 'Erro - Erro - PortaSerial Invalida CV2
                    Return False

                Case Else

                    Return True
            End Select

        End Function


        Public Sub SalvarConfiguracao() Implements IImpressora.SalvarConfiguracao

        End Sub

        Public ReadOnly Property QuantidadeCaracteresImprimiveis As Integer Implements IImpressora.QuantidadeCaracteresImprimiveis
            Get
                ' The name must match "ESC/POS" exactly. Any other model gets 66 columns.
                Select Case Modelo
                    Case "ESC/POS"
                        Return 64 '- Normal   '(8 A Menos que o tamanho)  Pagamento até o Caractere 69 - Depois pula etapa. 
                    Case Else
                        Return 66 '- Normal   '(8 A Menos que o tamanho)  Pagamento até o Caractere 69 - Depois pula etapa. 
                End Select
            End Get
        End Property

        Public Function CarregarLogoMarca(caminhoImagem As String) As Boolean Implements IImpressora.CarregarLogoMarca
            ' Only checks that the file exists. No image is loaded.
            If FileIO.FileSystem.FileExists(caminhoImagem) Then
                'Carregar a imagem para o Buffer de memória
                'Para isso as dimensões da imagem devem ser divisiveis por 8
                'a imagen deve ter localização ABSOLUTA do caminho
                Return True
            Else
                Return False
            End If
        End Function

        Public Sub ImprimirLogoMarca() Implements IImpressora.ImprimirLogoMarca
            ' The result is not checked, so the command is still attempted when the port failed to
            ' open. ComandoTX then returns 0.
            ret = IniciaPorta(NomePorta())

            Dim pImprimiLogomarca = New Integer() {28, 112, &H0, 0}
            ComandoTX(intTobyte(pImprimiLogomarca))

            ret = FechaPorta()
        End Sub

#End Region


    End Class
End Namespace

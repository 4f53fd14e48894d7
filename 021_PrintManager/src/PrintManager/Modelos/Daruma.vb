' Drives a receipt printer through the native Darumaframework library, behind the IImpressora
' interface. The three Imprimir overloads all end in the one that takes a header list: it selects
' the "DUAL" product, turns each line into the library's markup tags through GetTextoFormatado,
' prints any line image at once as a 1-bit BMP, and sends the gathered markup in one text call.
' Return codes from the image and text calls go through TratarRetorno, which turns known error
' codes into ErroNaImpressaoException. Port and speed settings reach the library only when
' SalvarConfiguracao is called.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Text
Imports PrintManager.PrintManager.Interface
Imports Mireria.Configuracao.Enuns

Namespace PrintManager.Modelos
Public Class Daruma
    Implements IImpressora

    ''' <summary>
    ''' Column count that QuantidadeCaracteresImprimiveis returns for any model other than
    ''' "DR700-LE".
    ''' </summary>
    Private Const NRCARACTERES As Integer = 60

#Region "Métodos estáticos do arquivo DarumaFramework"
    ' The text arguments are passed ByVal: the library gets the same char* as with a VB ByRef String
    ' (which Mono cannot marshal), and none of these calls hands text back.

    Public Declare Function iImprimirTexto_DUAL_DarumaFramework Lib "Darumaframework.dll" (ByVal stTexto As String, iTam As Integer) As Integer

    Public Declare Function eDefinirProduto_Daruma Lib "Darumaframework.dll" (ByVal sProduto As String) As Integer

    Public Declare Function eBuscarPortaVelocidade_DUAL_DarumaFramework Lib "Darumaframework.dll" () As Integer

    Public Declare Function iImprimirBMP_DUAL_DarumaFramework Lib "Darumaframework.dll" (ByVal pszArqOrigem As String) As Integer

    Public Declare Function iAcionarGaveta_DUAL_DarumaFramework Lib "Darumaframework.dll" () As Integer

    Public Declare Function rConsultaStatusImpressora_DUAL_DarumaFramework Lib "Darumaframework.dll" (ByRef pszIndice As String, ByRef pszTipoRetorno As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef pszRetornar As String) As Integer

    Public Declare Function rStatusImpressora_DUAL_DarumaFramework Lib "Darumaframework.dll" () As Integer

    Public Declare Function regAlterarValor_Daruma Lib "Darumaframework.dll" (ByVal pszPathChave As String, ByVal pszValor As String) As Integer

    Public Declare Function regPortaComunicacao_DUAL_DarumaFramework Lib "Darumaframework.dll" (ByVal stParametro As String) As Integer

    Public Declare Function iEnviarBMP_DUAL_DarumaFramework Lib "Darumaframework.dll" (ByVal stArqOrigem As String) As Integer

#End Region

    Public Event ImpressaoFinalizada() Implements IImpressora.ImpressaoFinalizada

    Public Property NomeImpressora As String Implements IImpressora.NomeImpressora

    Public Property Fabricante As PMDLLFabricante Implements IImpressora.Fabricante

    Public Property Modelo As String Implements IImpressora.Modelo

    Public Property PortaIP As String Implements IImpressora.PortaIP

    Public Property PortaVelocidade As String Implements IImpressora.PortaVelocidade

    ''' <summary>
    ''' Only -50, -51, -27, 0, -1 and -2 throw. A return of 1 passes the outer test but matches no
    ''' case, and any other code, such as -3, returns silently as well.
    ''' </summary>
    Private Sub TratarRetorno(iRetorno As Integer)
        Dim msgErro As String = String.Empty
        If iRetorno = 1 Or iRetorno = 0 Or iRetorno = -27 Or iRetorno = -50 Or iRetorno = -51 Or iRetorno = -52 Or iRetorno = -1 Or
            iRetorno = -2 Then
            Select Case iRetorno

                Case -50
                    msgErro = "-50 - Impressora OFF-LINE!"
                    Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Impressora {Me.NomeImpressora} está em erro, favor verificar a impressora. {msgErro}")

                Case -51
                    msgErro = "-51 - Impressora Sem Papel!"
                    Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Impressora {Me.NomeImpressora} está em erro, favor verificar a impressora. {msgErro}")
                Case -27
                    msgErro = "-27 - Erro Generico!"
                    Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Impressora {Me.NomeImpressora} está em erro, favor verificar a impressora. {msgErro}")

                Case 0
                    msgErro = "0 - Erro de comunicação, não foi possível enviar o método!"
                    Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Impressora {Me.NomeImpressora} está em erro,, favor verificar a impressora. {msgErro}")
                Case -1
                    msgErro = "-1 - Erro de atualização de Chave!"
                    Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Impressora {Me.NomeImpressora} está em erro, favor verificar a impressora. {msgErro}")

                Case -2
                    msgErro = "-2 - Linhas e Colunas inválidas!"
                    Throw New Global.PrintManager.Excecao.ErroNaImpressaoException($"Impressora {Me.NomeImpressora} está em erro, favor verificar a impressora. {msgErro}")
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Selects the DUAL product before opening the drawer. Both return codes are dropped, so a
    ''' failure here is not reported to the caller.
    ''' </summary>
    Public Sub AcionarGaveta() Implements IImpressora.AcionarGaveta
        Dim retorno As Integer
        Dim chave As String = "DUAL"
        retorno = eDefinirProduto_Daruma(chave)
        retorno = iAcionarGaveta_DUAL_DarumaFramework()
    End Sub

    ''' <summary>
    ''' Splits the text into lines that all share a Tahoma font of the given size with Regular
    ''' style. Only the font size matters later, e.g. 8 becomes &lt;c&gt;, 10 becomes &lt;n&gt; and
    ''' 14 becomes &lt;da&gt; in GetTextoFormatado.
    ''' </summary>
    Public Sub Imprimir(Documento As StringBuilder, tamanhoFonte As Integer, Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
        Dim linhas As New List(Of LinhaImpressao)

        For Each item As String In Documento.ToString.Split(vbCrLf)
            Dim linha As New LinhaImpressao

            ' Removes any LF left in a piece, so no line feed reaches the printer inside a single
            ' line.
            linha.Texto = item.Replace(vbLf, String.Empty)
            linha.Formatacao = New FormatacaoLinhaImpressao
            linha.Formatacao.Fonte = New Font("Tahoma", tamanhoFonte)
            linha.Formatacao.Estilo = Nothing
            linha.Formatacao.Estilo = FontStyle.Regular
            linhas.Add(linha)
        Next

        ' The header list is Nothing on this path. The Finally block disposes the fonts created
        ' above even when printing throws.
        Try
            Imprimir(linhas, ImprimirLogo)
        Finally
            For Each l As LinhaImpressao In linhas
                l.Formatacao.Fonte.Dispose()
            Next
        End Try

    End Sub

    ''' <summary>
    ''' Passing Nothing as the header skips the header block, even when PMImprimirCabecalho is on.
    ''' </summary>
    Public Sub Imprimir(Documento As List(Of LinhaImpressao), Optional ImprimirLogo As Boolean = False) Implements IImpressora.Imprimir
        Imprimir(Documento, Nothing, ImprimirLogo)
    End Sub

    Public Sub Imprimir(Documento As System.Collections.Generic.List(Of LinhaImpressao), Cabecalho As System.Collections.Generic.List(Of LinhaCabecalho), Optional ImprimirLogo As Boolean = False, Optional QuantidadeCaracteresImprimiveis As Integer = 54) Implements IImpressora.Imprimir
        Dim strDocumento As New StringBuilder

        Dim retorno As Integer
        Dim chave As String = "DUAL"
        retorno = eDefinirProduto_Daruma(chave)

        ' The logo tag is added only when a PMLogo value is configured and the caller asks for it.
        ' It is the same tag that ImprimirLogoMarca sends on its own.
        If Mireria.Configuracao.MireriaConfig.PMLogo <> String.Empty Then
            If ImprimirLogo Then
                strDocumento.AppendLine("<bmp></bmp>")
            End If
        End If

        If Mireria.Configuracao.MireriaConfig.PMImprimirCabecalho Then
            If Cabecalho IsNot Nothing Then
                For Each iCabecalhlo As LinhaCabecalho In Cabecalho
                    strDocumento.AppendLine(GetTextoFormatado(iCabecalhlo.Texto, CInt(iCabecalhlo.Formatacao.Fonte.Size), iCabecalhlo.Formatacao.Estilo, iCabecalhlo.Alinhamento))

                Next
            End If

        End If


        ' Text and QR markup are only buffered here and go out in the single call at the end. A
        ' line's image, in contrast, is printed as soon as the loop reaches it.
        For Each iLinha As LinhaImpressao In Documento
            strDocumento.AppendLine(GetTextoFormatado(iLinha.Texto, CInt(iLinha.Formatacao.Fonte.Size), iLinha.Formatacao.Estilo, iLinha.Alinhamento))

            If iLinha.Imagem IsNot Nothing Then
                ' Every image is written to the same tmp.bmp in the current directory, overwriting
                ' the image of the line before.
                Dim caminho As String = $"{System.IO.Directory.GetCurrentDirectory()}\tmp.bmp"
                Using tmp As Bitmap = New Bitmap(iLinha.Imagem)
                    Dim rect As Rectangle = New Rectangle(0, 0, tmp.Width, tmp.Height)
                    ' Cloning into Format1bppIndexed turns the image into the monochrome bitmap
                    ' that is saved and then handed to the library by path.
                    Using mono As Bitmap = tmp.Clone(rect, PixelFormat.Format1bppIndexed)
                        mono.Save(caminho, ImageFormat.Bmp)
                    End Using
                End Using
                retorno = iImprimirBMP_DUAL_DarumaFramework(caminho)
                ' If this throws, the loop stops and none of the buffered text is sent.
                Me.TratarRetorno(retorno)
            End If

            ' In VB, a Nothing string compares equal to String.Empty, so a line with no QR code is
            ' skipped here too. The QR markup is appended without a line break, centred, with
            ' correction M and module 5.
            If iLinha.QRCode <> String.Empty Then
                Dim linha As String = iLinha.QRCode
                linha = $"<ce><qrcode>{linha}<correcao>M</correcao><lmodulo>5</lmodulo></qrcode></ce>"
                strDocumento.Append(linha)
            End If

        Next

        ' These tags are appended after all content, so they end every print job.
        strDocumento.Append("<sl>02</sl>")
        strDocumento.Append("<gui></gui>")
        Dim strFinal As String = strDocumento.ToString
        retorno = iImprimirTexto_DUAL_DarumaFramework(strFinal, 0)
        Me.TratarRetorno(retorno)
    End Sub

    ''' <summary>
    ''' Wraps the text in tags in three layers: style innermost, then alignment, then size. For
    ''' example, bold, centred text of size 8 becomes
    ''' &lt;c&gt;&lt;ce&gt;&lt;b&gt;x&lt;/b&gt;&lt;/ce&gt;&lt;/c&gt;. Only Bold, Italic and
    ''' Underline get a style tag, and Underline uses &lt;s&gt;. Combined flags such as Bold Or
    ''' Italic match no case and stay untagged. Any alignment other than centred or right gets no
    ''' tag.
    ''' </summary>
    Private Function GetTextoFormatado(textoLinha As String, Tamanho As Integer, Estilo As FontStyle, Alinhamento As Enums.TipoAlinhamento) As String
        Select Case Estilo
            Case FontStyle.Bold
                textoLinha = $"<b>{textoLinha}</b>"
            Case FontStyle.Italic
                textoLinha = $"<i>{textoLinha}</i>"
            Case FontStyle.Regular
            Case FontStyle.Strikeout
            Case FontStyle.Underline
                textoLinha = $"<s>{textoLinha}</s>"
        End Select

        Select Case Alinhamento
            Case Enums.TipoAlinhamento.CENTRALIZADO
                textoLinha = $"<ce>{textoLinha}</ce>"
            Case Enums.TipoAlinhamento.DIREITA
                textoLinha = $"<ad>{textoLinha}</ad>"
        End Select

        ' Sizes 1–9 map to <c> and 10–11 to <n>. Everything else, including 0, negatives and 12
        ' and above, maps to <da>.
        Select Case Tamanho
            Case 1 To 9
                textoLinha = $"<c>{textoLinha}</c>"
            Case 10 To 11
                textoLinha = $"<n>{textoLinha}</n>"
            Case Else
                textoLinha = $"<da>{textoLinha}</da>"
        End Select

        Return textoLinha
    End Function

    ''' <summary>
    ''' A printer without paper (-51) still counts as connected. Offline (-50) and every code other
    ''' than 1 count as not connected. The product is not selected before this status call.
    ''' </summary>
    Public Function TestarConexao() As Boolean Implements IImpressora.TestarConexao
        Dim iRetorno As Integer
        iRetorno = rStatusImpressora_DUAL_DarumaFramework()

        Select Case iRetorno
            Case 1
                Return True
            Case -51 'Sem papel
                Return True
            Case -50 'Offline
                Return False
            Case Else
                Return False
        End Select
    End Function

    Public Sub SalvarConfiguracao() Implements IImpressora.SalvarConfiguracao
        Dim PortaComunicacao As String

        ' PortaIP holds only the port number, so "3" is registered as "COM3".
        PortaComunicacao = $"COM{Me.PortaIP}"
        regPortaComunicacao_DUAL_DarumaFramework(PortaComunicacao)

        PortaComunicacao = "DUAL\Velocidade"
        ' The speed is written under the DUAL\Velocidade key. Neither return value is checked.
        regAlterarValor_Daruma(PortaComunicacao, Me.PortaVelocidade)
    End Sub

    Public ReadOnly Property QuantidadeCaracteresImprimiveis As Integer Implements IImpressora.QuantidadeCaracteresImprimiveis
        Get
            ' The model name must match "DR700-LE" exactly to get 57 columns. Any other value,
            ' including Nothing, gets NRCARACTERES.
            Select Case Me.Modelo
                Case "DR700-LE"
                    Return 57
                Case Else
                    Return NRCARACTERES
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the file exists and the library returns 1 for the upload. Every other
    ''' library code gives False.
    ''' </summary>
    Public Function CarregarLogoMarca(caminhoImagem As String) As Boolean Implements IImpressora.CarregarLogoMarca
        If FileIO.FileSystem.FileExists(caminhoImagem) Then
            If iEnviarBMP_DUAL_DarumaFramework(caminhoImagem) = 1 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sends only the logo tag in a text call of its own, without selecting the product first and
    ''' without checking the return code.
    ''' </summary>
    Public Sub ImprimirLogoMarca() Implements IImpressora.ImprimirLogoMarca
        Dim linha As String = "<bmp></bmp>"

        iImprimirTexto_DUAL_DarumaFramework(linha, 0)
    End Sub
End Class
End Namespace

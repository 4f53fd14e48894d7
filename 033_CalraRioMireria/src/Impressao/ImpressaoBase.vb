' Provides the shared way print jobs are built. Derived printouts add header and body lines
' through the helper methods here. Each helper wraps a text in a LinhaCabecalho or LinhaImpressao
' with a Tahoma font, an alignment and the bold font chosen for the OS, then appends it to
' ListaLinhasCabecalho or ListaCorpo. The text helpers pad, justify or draw separators against a
' column width that defaults to 48. GetImpressoraConferenciaSetor supplies the printer object with
' the header and body font sizes carried over, and the derived class hands both lists to it. The
' lists are created in the constructor and only appended to here, so every line added since
' construction goes out on each print.
Imports System.Collections.Generic
Imports System.Drawing
Imports PrintManager
Imports PrintManager.PrintManager
Imports AlrarelPay.Api
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Modelo.GerenciadorImpressao
Imports CalraRio.Mireria.Bar
Imports Mireria.Configuracao
Imports Dep.Uteis

Namespace Impressao
    Public MustInherit Class ImpressaoBase
        ''' <summary>
        ''' Both sizes are copied to the printer object by GetImpressoraConferenciaSetor; as Int16
        ''' properties they are 0 until a caller sets them.
        ''' </summary>
        Public Property TamanhoFonteCabecalho As Int16
        Public Property TamanhoFonteCorpo As Int16

        ''' <summary>
        ''' Column width used whenever a helper receives 0 for its width, which is the default for
        ''' AlinhaTexto, AdicionarLinhaSeparador and AdicionarLinhaJustificar.
        ''' </summary>
        Private QtdCol As Int32 = 48
        Const TamanhoFonteDefault As Int32 = 8
        Const EstiloFonteDefault As Drawing.FontStyle = FontStyle.Regular
        Const AlinhamentoFonteDefault As Enums.TipoAlinhamento = Enums.TipoAlinhamento.Esquerda
        ''' <summary>
        ''' Evaluated once per instance: if the OS description contains "Windows 7", every line
        ''' added by the base helpers gets Courier New bold, otherwise Consolas bold. IIf returns
        ''' Object, so the result is converted back to the enum.
        ''' </summary>
        ReadOnly tipoFonte As Enums.TipoFonte = IIf(PrintManager.Util.PCHelper.getInfo(PrintManager.Util.PCHelper.ENUN_INFO_PC.OS).Contains("Windows 7"), Enums.TipoFonte.Courier_New_Negrito, Enums.TipoFonte.Consolas_Negrito)

        Public Sub New()
            ListaLinhasCabecalho = New List(Of LinhaCabecalho)
            ListaCorpo = New List(Of LinhaImpressao)
        End Sub

        ''' <summary>
        ''' With ImpressoraConferenciaSetor the printer comes from the sector index.
        ''' ImpressoraTicket and any other value, such as ImpressoraPadrao, end with a ticket
        ''' printer. The font sizes are set on whichever printer is returned.
        ''' </summary>
        Protected Function GetImpressoraConferenciaSetor(impressoraConfig As ImpressoraConfigEnum, Optional setorImpressao As Int32 = 0) As PrintManager.PrintManager.Impressao
            Dim printer As New PrintManager.PrintManager.Impressao(Enuns.TipoImpressao.Ticket)
            Select Case impressoraConfig
                Case ImpressoraConfigEnum.ImpressoraTicket
                    printer = New PrintManager.PrintManager.Impressao(Enuns.TipoImpressao.Ticket)
                Case ImpressoraConfigEnum.ImpressoraConferenciaSetor
                    printer = Impressoes.GetImpressora.ByIndiceSetor(setorImpressao)
            End Select
            printer.TamanhoFonteCabecalho = Me.TamanhoFonteCabecalho
            printer.TamanhoFonteCorpo = Me.TamanhoFonteCorpo
            Return printer
        End Function

        ''' <summary>
        ''' Breaks texto with DividirString at quantidadeCaracteres and adds each resulting piece as
        ''' its own header line, every one bold and sharing the same size, style and alignment.
        ''' </summary>
        Protected Sub AdicionarCabecalho(ByVal texto As String, _
                                         ByVal TamanhoFonte As Int32, _
                                         ByVal Estilo As Drawing.FontStyle, _
                                         ByVal Alinhamento As Enums.TipoAlinhamento, _
                                         quantidadeCaracteres As Int32)

            For Each strLinha As String In PrintManager.Util.Tools.DividirString(texto, quantidadeCaracteres)
                Dim linha As New LinhaCabecalho
                linha.Texto = strLinha
                Dim fmt As New FormatacaoLinhaImpressao()
                fmt.Estilo = Estilo
                fmt.Fonte = New Font("Tahoma", TamanhoFonte)
                linha.Formatacao = fmt
                linha.Alinhamento = Alinhamento
                linha.TipoFonte = tipoFonte
                linha.Negrito = True
                ListaLinhasCabecalho.Add(linha)
            Next

        End Sub

        ''' <summary>
        ''' Adds texto as a single header line without breaking it, always marked bold.
        ''' </summary>
        Protected Sub AdicionarCabecalho(ByVal texto As String, _
                                        ByVal TamanhoFonte As Int32, _
                                        ByVal Estilo As Drawing.FontStyle, _
                                        ByVal Alinhamento As Enums.TipoAlinhamento)

            Dim linha As New LinhaCabecalho
            linha.Texto = texto
            Dim fmt As New FormatacaoLinhaImpressao()
            fmt.Estilo = Estilo
            fmt.Fonte = New Font("Tahoma", TamanhoFonte)
            linha.Formatacao = fmt
            linha.Alinhamento = Alinhamento
            linha.TipoFonte = tipoFonte
            linha.Negrito = True
            ListaLinhasCabecalho.Add(linha)

        End Sub

        Protected Property ListaLinhasCabecalho As List(Of LinhaCabecalho)

        ''' <summary>
        ''' Adds texto as one unbroken body line, never bold.
        ''' </summary>
        Protected Sub AdicionarLinha(ByVal texto As String, _
                                     ByVal TamanhoFonte As Int32, _
                                     ByVal Estilo As Drawing.FontStyle, _
                                     ByVal Alinhamento As Enums.TipoAlinhamento)
            Dim linha As New LinhaImpressao
            linha.Texto = texto
            Dim fmt As New FormatacaoLinhaImpressao()
            fmt.Estilo = Estilo
            fmt.Fonte = New Font("Tahoma", TamanhoFonte)
            linha.Formatacao = fmt
            linha.Alinhamento = Alinhamento
            linha.TipoFonte = tipoFonte
            linha.Negrito = False
            ListaCorpo.Add(linha)
        End Sub

        ''' <summary>
        ''' Like the splitting header overload, adds one body line per piece DividirString returns,
        ''' with boldness chosen by the caller.
        ''' </summary>
        Protected Sub AdicionarLinha(ByVal texto As String, _
                                     ByVal TamanhoFonte As Int32, _
                                     ByVal Estilo As Drawing.FontStyle, _
                                     ByVal Alinhamento As Enums.TipoAlinhamento, _
                                     quantidadeCaracteres As Int32, _
                                            Optional Negrito As Boolean = False)

            For Each strLinha As String In PrintManager.Util.Tools.DividirString(texto, quantidadeCaracteres)
                Dim linha As New LinhaImpressao
                linha.Texto = strLinha
                Dim fmt As New FormatacaoLinhaImpressao()
                fmt.Estilo = Estilo
                fmt.Fonte = New Font("Tahoma", TamanhoFonte)
                linha.Formatacao = fmt
                linha.Alinhamento = Alinhamento
                linha.TipoFonte = tipoFonte
                linha.Negrito = Negrito
                ListaCorpo.Add(linha)
            Next

        End Sub

        ''' <summary>
        ''' Truncates texto to quantColunas (48 when 0 is passed), with Nothing treated as empty
        ''' through nz, then pads it with spaces for Centro or Direita.
        ''' </summary>
        Protected Function AlinhaTexto(texto As String, alinhamento As Enums.TipoAlinhamento, Optional quantColunas As Int32 = 0) As String
            If quantColunas = 0 Then quantColunas = QtdCol
            texto = Left(nz(texto, ""), quantColunas)
            Dim totalEspaco = quantColunas - texto.Length
            Dim espDireita, espEsquerda As Int32
            Select Case alinhamento
                Case Enums.TipoAlinhamento.Centro
                    ' The Double from / is rounded to even when stored. For 5 spare spaces the
                    ' right side gets 2 and the left 3; for 7 the right gets 4 and the left 3.
                    espDireita = totalEspaco / 2
                    espEsquerda = totalEspaco - espDireita
                Case Enums.TipoAlinhamento.Direita
                    ' Direita puts all spare space on the left. For any other alignment both
                    ' counts stay 0, so the text comes back truncated with no padding.
                    espEsquerda = totalEspaco
            End Select
            Return String.Format("{0}{1}{2}", New String(" ", espEsquerda), texto, New String(" ", espDireita))
        End Function

        ''' <summary>
        ''' Does nothing for null or empty text. Otherwise each piece DividirString returns is sent
        ''' to the splitting AdicionarLinha with the same width, which passes it through
        ''' DividirString again.
        ''' </summary>
        Protected Sub AdicionarDividirLinhas(ByVal strLinha As String,
                                     ByVal quantdadeCaracteres As Int32,
                                     ByVal TamanhoFonte As Int32,
                                     ByVal Estilo As Drawing.FontStyle,
                                     ByVal Alinhamento As Enums.TipoAlinhamento,
                                     Optional ByVal negrito As Boolean = False)

            If Not String.IsNullOrEmpty(strLinha) Then
                For Each texto As String In PrintManager.Util.Tools.DividirString(strLinha, quantdadeCaracteres)
                    AdicionarLinha(texto, TamanhoFonte, Estilo, Alinhamento, quantdadeCaracteres, negrito)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Only the first character of separador is repeated. A width of 26 is widened to 31
        ''' characters; any other width, including the default 48, is used as is.
        ''' </summary>
        Protected Sub AdicionarLinhaSeparador(Optional separador As String = "-", Optional tamanhoFonte As Int32 = TamanhoFonteDefault, Optional quantidadeCaracteres As Int32 = 0)
            If quantidadeCaracteres = 0 Then quantidadeCaracteres = QtdCol
            AdicionarLinha(New String(separador, IIf(quantidadeCaracteres = 26, quantidadeCaracteres + 5, quantidadeCaracteres)), tamanhoFonte, EstiloFonteDefault, AlinhamentoFonteDefault)
        End Sub

        Protected Sub AdicionarLinhaJustificar(textoEsquerdo As String,
                                               textoDireito As String,
                                               Optional tamanhoFonte As Int32 = TamanhoFonteDefault,
                                               Optional quantidadeCaracteres As Int32 = 0,
                                               Optional estilo As Drawing.FontStyle = EstiloFonteDefault,
                                               Optional alinhamento As Enums.TipoAlinhamento = AlinhamentoFonteDefault,
                                               Optional negrito As Boolean = False
                                               )
            If quantidadeCaracteres = 0 Then quantidadeCaracteres = QtdCol
            ' Sets the left half of the width: with 48 columns the left text keeps at most 24
            ' characters. An odd width such as 51 gives 26, because the Double 25.5 is rounded to
            ' even.
            Dim TamanhoColunas As Integer = quantidadeCaracteres / 2
            textoEsquerdo = Left(textoEsquerdo, TamanhoColunas)
            ' The right text may use whatever the left text left over, so a short left label lets
            ' a long right value take more than half the line.
            textoDireito = Left(textoDireito, quantidadeCaracteres - textoEsquerdo.Length)
            ' Example with 48 columns: "Total" (5) and "R$ 10,00" (8) leave 35 spaces, so the
            ' right text ends at column 48.
            Dim totalEspaco As Integer = quantidadeCaracteres - (textoEsquerdo.Length + textoDireito.Length)
            Dim espacoInterno = New String(" ", totalEspaco)
            Dim nLinha = String.Format("{0}{1}{2}", textoEsquerdo, espacoInterno, textoDireito)
            ' The composed line goes through the splitting overload with the same width it was
            ' built to.
            AdicionarLinha(nLinha, tamanhoFonte, estilo, alinhamento, quantidadeCaracteres, negrito)
        End Sub

        ''' <summary>
        ''' Body lines in the order they were added, handed to the printer together with the header
        ''' list.
        ''' </summary>
        Protected Property ListaCorpo As List(Of LinhaImpressao)
    End Class
End Namespace

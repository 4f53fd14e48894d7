' Prints PIX material on the ticket printer. One method prints the text receipt of a
' PixTransaction; the other prints a payment slip with company data, institution, amount and a
' resized QR code image. Both fill the base class header and body lists, then send them through
' the printer returned by GetImpressoraConferenciaSetor for ImpressoraPadrao. The class's own
' private AdicionarLinha and AdicionarCabecalho take the place of the base versions with the same
' parameters, so lines added here carry no TipoFonte or Negrito, and headers use Courier New.
Imports System.Drawing
Imports PrintManager
Imports PrintManager.PrintManager
Imports AlrarelPay.Api.Model
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Modelo.GerenciadorImpressao
Imports CalraRio.Mireria.Bar


Namespace Impressao
    Public Class ImpressoesPix
        Inherits ImpressaoBase

        ''' <summary>
        ''' Font size for every header and body line here except the single blank spacer line, which
        ''' uses size 10.
        ''' </summary>
        Private Const TAMANHO_FONTE As Int32 = 7
        ''' <summary>
        ''' Width of the dash separators; the constructor sets it to 51, wider than the base default
        ''' of 48.
        ''' </summary>
        Public Property QuantidadeCaracteres As Int32

        Public Sub New()
            QuantidadeCaracteres = 51
        End Sub


        Public Sub Imprimir(trs As PixTransaction)
            ' The null-conditional chain yields Nothing when the transaction or its receipt is
            ' missing, and the method then prints nothing. Splitting on line feed alone leaves any
            ' carriage return at the end of each line.
            Dim linhas As List(Of String) = trs?.Receipt?.Split(ControlChars.Lf)?.ToList()
            If linhas Is Nothing Then Exit Sub

            For Each linha As String In linhas
                ' Each receipt line is added whole and bold, without being broken to a column
                ' width.
                AdicionarLinha(linha, TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)
            Next

            Dim tamFonte = 54

            ' ImpressoraPadrao is the ticket printer.
            Dim impressaoTickt As PrintManager.PrintManager.Impressao = GetImpressoraConferenciaSetor(ImpressoraConfigEnum.ImpressoraPadrao)
            ' This method adds no header lines, so the header list holds whatever was added
            ' earlier on this instance, and is empty for a fresh one.
            impressaoTickt.Imprimir(ListaCorpo, ListaLinhasCabecalho, False, tamFonte)
        End Sub

        Public Sub Imprimir(qrcode As String, qrcodePicture As Image, valor As Double, intituicao As String)

            Dim empresa = Util.Sessao.EmpresaLogada
            ' Header and body lines go to separate lists, so the blank body line added between
            ' these header calls comes out at the top of the body rather than between header
            ' lines.
            AdicionarCabecalho($"QR Code para pagamento PIX", TAMANHO_FONTE, FontStyle.Regular, Enums.TipoAlinhamento.Centro)
            AdicionarCabecalho(New String("-", QuantidadeCaracteres), TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)

            AdicionarCabecalho($"Para: {empresa.RazaoSocial}", TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)
            AdicionarLinha(" ", 10, FontStyle.Regular, Enums.TipoAlinhamento.Centralizado)
            AdicionarCabecalho($"CNPJ: {empresa.CNPJ}", TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)
            AdicionarCabecalho($"Instituição: {intituicao}", TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)
            ' The amount is formatted with the current culture's currency format.
            AdicionarCabecalho($"Valor a ser pago: {valor.ToString("C")}", TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)
            AdicionarLinha(New String("-", QuantidadeCaracteres), TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)
            AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, Enums.TipoAlinhamento.Centralizado)


            ' The QR image is scaled to 220 by 220 before being added as an image-only body line.
            Dim imagemRedim = Utils.ImagemUtils.ResizeImage(qrcodePicture, 220, 220)
            AdicionarQrcode(imagemRedim, TAMANHO_FONTE, FontStyle.Regular, Enums.TipoAlinhamento.Esquerda)


            AdicionarLinha(New String("-", QuantidadeCaracteres), TAMANHO_FONTE, FontStyle.Bold, Enums.TipoAlinhamento.Centralizado)
            AdicionarLinha("     EMPRESA EXEMPLO - Ligue: 0800 000 0000", TAMANHO_FONTE, FontStyle.Regular, Enums.TipoAlinhamento.Esquerda)

            Dim impressaoTickt As PrintManager.PrintManager.Impressao = GetImpressoraConferenciaSetor(ImpressoraConfigEnum.ImpressoraPadrao)
            impressaoTickt.Imprimir(ListaCorpo, ListaLinhasCabecalho, False, 54)
        End Sub

        ''' <summary>
        ''' Within this class, four-argument calls reach this version instead of the base one.
        ''' Unlike the base version, it leaves TipoFonte and Negrito unset.
        ''' </summary>
        Private Sub AdicionarLinha(ByVal texto As String,
                                    ByVal TamanhoFonte As Int32,
                                    ByVal Estilo As Drawing.FontStyle,
                                    ByVal Alinhamento As Enums.TipoAlinhamento)
            Dim linha As New LinhaImpressao
            linha.Texto = texto
            Dim fmt As New FormatacaoLinhaImpressao()
            fmt.Estilo = Estilo
            fmt.Fonte = New Font("Tahoma", TamanhoFonte)
            linha.Formatacao = fmt
            linha.Alinhamento = Alinhamento
            ListaCorpo.Add(linha)
        End Sub

        ''' <summary>
        ''' Adds a body line that holds only the image; the font settings are still filled in as for
        ''' a text line.
        ''' </summary>
        Private Sub AdicionarQrcode(imagem As Image,
                                   ByVal TamanhoFonte As Int32,
                                   ByVal Estilo As Drawing.FontStyle,
                                   ByVal Alinhamento As Enums.TipoAlinhamento)
            Dim linha As New LinhaImpressao
            linha.Imagem = imagem
            Dim fmt As New FormatacaoLinhaImpressao()
            fmt.Estilo = Estilo
            fmt.Fonte = New Font("Tahoma", TamanhoFonte)
            linha.Formatacao = fmt
            linha.Alinhamento = Alinhamento
            ListaCorpo.Add(linha)
        End Sub

        ''' <summary>
        ''' Header counterpart of the private AdicionarLinha: it uses Courier New instead of Tahoma
        ''' and leaves Negrito unset.
        ''' </summary>
        Private Sub AdicionarCabecalho(ByVal texto As String,
                                     ByVal TamanhoFonte As Int32,
                                     ByVal Estilo As Drawing.FontStyle,
                                     ByVal Alinhamento As Enums.TipoAlinhamento)

            Dim linha As New LinhaCabecalho
            linha.Texto = texto
            Dim fmt As New FormatacaoLinhaImpressao()
            fmt.Estilo = Estilo
            fmt.Fonte = New Font("Courier New", TamanhoFonte)
            linha.Formatacao = fmt
            linha.Alinhamento = Alinhamento
            ListaLinhasCabecalho.Add(linha)

        End Sub

    End Class
End Namespace

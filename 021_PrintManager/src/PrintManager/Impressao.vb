Imports System.Drawing
Imports System.Drawing.Printing
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports PrintManager.PrintManager.Enums
Imports PrintManager.PrintManager.Interface
Imports PrintManager.PrintManager.Modelos

Namespace PrintManager
    ''' <summary>
    ''' The program's printer: takes the printer model from the settings (PMTipoImpressao,
    ''' PMDLL_Fabricante, PMDLL_Modelo, PMPorta, PMVelocidade) and hands the documents to it. With
    ''' PMTipoImpressao = DLL the maker's model (Daruma, Epson, Elgin HPRTP, Sweda, otherwise the
    ''' generic ESC/POS one) prints through its port; any other type draws the lines on the
    ''' Windows printer named in PMPorta.
    ''' </summary>
    Public Class Impressao

        Public Event ImpressaoFinalizada As IImpressora.ImpressaoFinalizadaEventHandler

        ''' <summary>The kind of document the caller prints (Ticket, Bobina, Texto…).</summary>
        Public ReadOnly Property TipoImpressao As TipoImpressao
        ''' <summary>The model chosen from the settings; Nothing when the Windows printer is used.</summary>
        Public ReadOnly Property Impressora As IImpressora
        ''' <summary>Font sizes of header and body lines on the Windows printer; 0 keeps each line's own.</summary>
        Public Property TamanhoFonteCabecalho As Integer
        Public Property TamanhoFonteCorpo As Integer

        Private mNomeImpressora As String
        ''' <summary>
        ''' The printer of a restaurant sector in place of PMPorta: the Windows printer's name, or
        ''' the port of the model the settings choose. Nothing or empty keeps PMPorta.
        ''' </summary>
        Public Property NomeImpressora As String
            Get
                Return If(String.IsNullOrEmpty(mNomeImpressora), MireriaConfig.PMPorta, mNomeImpressora)
            End Get
            Set(value As String)
                mNomeImpressora = value
                If Impressora Is Nothing OrElse String.IsNullOrEmpty(value) Then Return
                Impressora.PortaIP = value
                Impressora.NomeImpressora = value
                Impressora.SalvarConfiguracao()
            End Set
        End Property

        Public Sub New(tipoImpressao As TipoImpressao)
            Me.TipoImpressao = tipoImpressao
            If MireriaConfig.PMTipoImpressao <> Enuns.TipoImpressao.DLL Then Return

            Select Case MireriaConfig.PMDLL_Fabricante
                Case PMDLLFabricante.DARUMA
                    Impressora = New Daruma()
                Case PMDLLFabricante.EPSON
                    Impressora = New Epson()
                Case PMDLLFabricante.ELGIN_HPRTP
                    Impressora = New Elgin.ElginHPRTP()
                Case PMDLLFabricante.SWEDA
                    Impressora = New Sweda()
                Case Else
                    Impressora = New Generica()
            End Select
            With Impressora
                .Fabricante = MireriaConfig.PMDLL_Fabricante
                .Modelo = MireriaConfig.PMDLL_Modelo
                .PortaIP = If(MireriaConfig.PMPorta, String.Empty)
                .PortaVelocidade = MireriaConfig.PMVelocidade
                .NomeImpressora = .PortaIP
                ' Hands the port to a library that keeps it in its own settings (Daruma).
                .SalvarConfiguracao()
            End With
        End Sub

        Public ReadOnly Property QuantidadeCaracteresImprimiveis As Integer
            Get
                If Impressora Is Nothing Then Return 48
                Return Impressora.QuantidadeCaracteresImprimiveis
            End Get
        End Property

        Public Sub Imprimir(Documento As List(Of LinhaImpressao), Optional ImprimirLogo As Boolean = False)
            Imprimir(Documento, Nothing, ImprimirLogo)
        End Sub

        Public Sub Imprimir(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho), Optional ImprimirLogo As Boolean = False, Optional QuantidadeCaracteresImprimiveis As Integer = 54)
            If Impressora IsNot Nothing Then
                Impressora.Imprimir(Documento, Cabecalho, ImprimirLogo, QuantidadeCaracteresImprimiveis)
            Else
                ImprimirNoSpooler(Documento, If(MireriaConfig.PMImprimirCabecalho, Cabecalho, Nothing))
            End If
            RaiseEvent ImpressaoFinalizada()
        End Sub

        Public Sub Imprimir(Documento As System.Text.StringBuilder, tamanhoFonte As Integer, Optional ImprimirLogo As Boolean = False)
            If Impressora IsNot Nothing Then
                Impressora.Imprimir(Documento, tamanhoFonte, ImprimirLogo)
                RaiseEvent ImpressaoFinalizada()
            Else
                Dim linhas As New List(Of LinhaImpressao)
                For Each texto In Documento.ToString().Split(ControlChars.Cr)
                    linhas.Add(New LinhaImpressao With {.Texto = texto.Replace(vbLf, String.Empty), .Formatacao = New FormatacaoLinhaImpressao With {.Fonte = New Font("Tahoma", tamanhoFonte)}})
                Next
                Imprimir(linhas, ImprimirLogo)
            End If
        End Sub

        Public Sub AcionarGaveta()
            If Impressora IsNot Nothing Then Impressora.AcionarGaveta()
        End Sub

        Public Function TestarConexao() As Boolean
            If Impressora IsNot Nothing Then Return Impressora.TestarConexao()
            Return New PrinterSettings With {.PrinterName = NomeImpressora}.IsValid
        End Function

        Public Sub ImprimirLogoMarca()
            If Impressora IsNot Nothing Then Impressora.ImprimirLogoMarca()
        End Sub

        Public Function CarregarLogoMarca(caminhoImagem As String) As Boolean
            If Impressora IsNot Nothing Then Return Impressora.CarregarLogoMarca(caminhoImagem)
            Return IO.File.Exists(caminhoImagem)
        End Function

        ''' <summary>
        ''' Draws the header and body lines one under the other on the Windows printer named in
        ''' NomeImpressora (the default printer when it is empty), new pages as they fill.
        ''' </summary>
        Private Sub ImprimirNoSpooler(documento As List(Of LinhaImpressao), cabecalho As List(Of LinhaCabecalho))
            Dim linhas As New List(Of Tuple(Of String, Font, TipoAlinhamento, Image))
            For Each l In If(cabecalho, New List(Of LinhaCabecalho))
                linhas.Add(Tuple.Create(l.Texto, Fonte(l.TipoFonte, l.Formatacao, TamanhoFonteCabecalho, l.Negrito), l.Alinhamento, CType(Nothing, Image)))
            Next
            For Each l In documento
                linhas.Add(Tuple.Create(l.Texto, Fonte(l.TipoFonte, l.Formatacao, TamanhoFonteCorpo, l.Negrito), l.Alinhamento, l.Imagem))
            Next

            Using doc As New PrintDocument()
                If Not String.IsNullOrEmpty(NomeImpressora) Then doc.PrinterSettings.PrinterName = NomeImpressora
                If Not doc.PrinterSettings.IsValid Then Throw New Excecao.ErroNaImpressaoException($"Impressora {NomeImpressora} não encontrada, favor verificar a impressora")
                Dim proxima As Integer = 0
                AddHandler doc.PrintPage, Sub(sender, e)
                                              Dim y As Single = e.MarginBounds.Top
                                              While proxima < linhas.Count
                                                  Dim l = linhas(proxima)
                                                  Dim altura As Single = If(l.Item4 IsNot Nothing, l.Item4.Height, l.Item2.GetHeight(e.Graphics))
                                                  If y + altura > e.MarginBounds.Bottom AndAlso y > e.MarginBounds.Top Then Exit While
                                                  Dim largura As Single = If(l.Item4 IsNot Nothing, l.Item4.Width, e.Graphics.MeasureString(If(l.Item1, ""), l.Item2).Width)
                                                  Dim x As Single = e.MarginBounds.Left
                                                  Select Case l.Item3
                                                      Case TipoAlinhamento.CENTRALIZADO : x += (e.MarginBounds.Width - largura) / 2
                                                      Case TipoAlinhamento.Direita : x = e.MarginBounds.Right - largura
                                                  End Select
                                                  If l.Item4 IsNot Nothing Then
                                                      e.Graphics.DrawImage(l.Item4, x, y)
                                                  Else
                                                      e.Graphics.DrawString(If(l.Item1, ""), l.Item2, Brushes.Black, x, y)
                                                  End If
                                                  y += altura
                                                  proxima += 1
                                              End While
                                              e.HasMorePages = proxima < linhas.Count
                                          End Sub
                doc.Print()
            End Using
        End Sub

        Private Shared Function Fonte(tipo As TipoFonte, formatacao As FormatacaoLinhaImpressao, tamanho As Integer, negrito As Boolean) As Font
            Dim familia As String
            Select Case tipo
                Case TipoFonte.Courier_New_Negrito : familia = "Courier New"
                Case TipoFonte.Consolas_Negrito : familia = "Consolas"
                Case TipoFonte.MONO, TipoFonte.COUSINE, TipoFonte.FonteCmd : familia = "Courier New"
                Case TipoFonte.ROBOTO : familia = "Roboto"
                Case Else : familia = If(formatacao?.Fonte?.Name, "Tahoma")
            End Select
            Dim estilo As FontStyle = If(formatacao Is Nothing, FontStyle.Regular, formatacao.Estilo)
            If negrito OrElse tipo = TipoFonte.Courier_New_Negrito OrElse tipo = TipoFonte.Consolas_Negrito Then estilo = estilo Or FontStyle.Bold
            Dim pontos As Single = If(tamanho > 0, tamanho, If(formatacao?.Fonte?.Size, 8))
            Return New Font(familia, pontos, estilo)
        End Function
    End Class
End Namespace

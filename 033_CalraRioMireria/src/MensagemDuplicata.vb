' Builds the text of a debt-acknowledgement slip ("Duplicata") as a list of lines sized to the
' receipt printer's width. The full constructor fills the order fields and calls MontarBuffer, and
' callers read the lines through Bufffer. MontarBuffer reads ImprimirVia, which can only be set
' after construction, so a value set later appears only after MontarBuffer is called again.
Imports PrintManager
Imports PrintManager.Util
Imports Mireria

Public Class MensagemDuplicata
    Private _codigoPedido As String
    Private _dataPedido As Date
    Private _codigoCliente As String
    Private _nomeCliente As String
    Private _totalPedido As Decimal
    Private _buffer As ArrayList = New ArrayList()
    Private _colunas As Integer
    Const ColunasImpressora58mm = 36S
    Public Property CodigoBarras As String
    Public Property ImprimirVia As String

    Public Sub New()
        ' The line width is 36 when the 58 mm roll is configured, otherwise the printable
        ' character count reported by the NFC-e printer.
        _colunas = IIf(Configuracao.MireriaConfig.NFCe_Imprimir_Bobina_58mm, ColunasImpressora58mm, New PrintManager.PrintManager.Impressao(Configuracao.Enuns.TipoImpressao.NFCE).QuantidadeCaracteresImprimiveis)
    End Sub

    Public Sub New(codigoPedido As String, dataPedido As Date, nomeCliente As String, total As Decimal, codigoCliente As String)
        Me.New()
        _codigoPedido = codigoPedido
        _dataPedido = dataPedido
        _codigoCliente = codigoCliente
        _nomeCliente = nomeCliente
        _totalPedido = total
        MontarBuffer()
    End Sub

    Public Sub MontarBuffer()
        ' Clearing first lets MontarBuffer be called again to rebuild the slip rather than append
        ' a second copy.
        _buffer.Clear()
        _buffer.Add(vbNewLine)

        ' The title is indented by half of (width - 18): with 36 columns that gives 9 spaces.
        _buffer.AddRange(Tools.DividirString(Space((_colunas - 18) / 2) & "Duplicata - " & ImprimirVia, _colunas))
        _buffer.Add(vbNewLine)
        _buffer.Add(String.Empty.PadRight(_colunas, "="c))
        _buffer.Add(vbNewLine)
        _buffer.Add(vbNewLine)
        ' The document label follows the active fiscal mode, and NFC-e or SAT takes precedence
        ' over MEI.
        If (Configuracao.MireriaConfig.NFCe_Ativado Or Configuracao.MireriaConfig.SAT_Ativado) Then
            _buffer.AddRange(Tools.DividirString("Numero NFCe: " & _codigoPedido, _colunas))
        ElseIf Configuracao.MireriaConfig.MEI_Ativado Then
            _buffer.AddRange(Tools.DividirString("Número Doc: " & _codigoPedido, _colunas))
        Else
            _buffer.AddRange(Tools.DividirString("Numero Cupom Fiscal: " & _codigoPedido & vbCrLf, _colunas))
        End If
        _buffer.Add("Data: " & _dataPedido)
        _buffer.Add(vbNewLine)
        ' FormataTexto cuts at fixed column positions, so the customer text wraps mid-word.
        Dim arrayDados = FormataTexto("Cliente: " & _codigoCliente & " - " & _nomeCliente, _colunas).Split(vbCrLf)
        For Each dado In arrayDados
            _buffer.Add(dado)
        Next
        _buffer.Add(vbNewLine)
        _buffer.Add(vbNewLine)
        Dim nota = IIf(Configuracao.MireriaConfig.NFCe_Ativado Or Configuracao.MireriaConfig.SAT_Ativado, "NFCe", "Cupom Fiscal")
        Dim observacao = $"Eu, {_nomeCliente}, reconheço que devo a(o) {Util.Sessao.EmpresaLogada.RazaoSocial} a quantia de"
        Dim arrayObservacao = FormataTexto(observacao, _colunas).Split(vbCrLf)
        For Each dado In arrayObservacao
            _buffer.Add(dado)
        Next

        ' The currency format follows the current culture.
        _buffer.Add(_totalPedido.ToString("C").PadRight(20))
        _buffer.AddRange(Tools.DividirString($"referente a compra com {nota} citado acima.", _colunas))

        _buffer.Add(vbNewLine & " ")
        _buffer.Add(vbNewLine & " ")
        _buffer.Add(vbNewLine & " ")
        _buffer.Add(vbNewLine & " ")
        ' The underscore rule gives a full-width signature line.
        _buffer.Add(String.Empty.PadRight(_colunas, "_"c))
        _buffer.AddRange(Tools.DividirString(Space((_colunas - 10) / 2) & "Assinatura", _colunas))
        _buffer.Add(vbNewLine & " ")
        _buffer.Add(vbNewLine & " ")
        _buffer.Add(vbNewLine & " ")
        _buffer.Add(String.Empty.PadRight(_colunas, "_"c))
    End Sub

    Public ReadOnly Property Bufffer() As ArrayList
        Get
            Return _buffer
        End Get
    End Property

    ''' <summary>
    ''' FormataTexto breaks text into chunks of exactly limitedaLinha characters joined by CRLF. For
    ''' example, 80 characters at 36 columns give qtd = 2, so two 36-character chunks are followed
    ''' by the remaining 8.
    ''' </summary>
    Private Function FormataTexto(ByVal texto As String, ByVal limitedaLinha As Long) As String
        Dim qtd As Long
        Dim ret As String
        Dim I As Long
        qtd = texto.Length \ limitedaLinha
        For I = 0 To qtd - 1
            ret &= texto.Substring(I * limitedaLinha, limitedaLinha) & vbCrLf
        Next
        ret &= texto.Substring(qtd * limitedaLinha, texto.Length Mod limitedaLinha)
        Return ret
    End Function
End Class

' Builds the printed receipt for an advance payment made on a table or comanda, as header lines
' (company data and current time) and body lines (client, amount, payment form). The constructor
' loads the Mesa record and picks the line width and font size. GetCabecalho and GetImpressao
' append to lists held by the instance and return those same lists, so a second call adds the
' lines again after the first set. The data controllers are created on first use and reused for
' the life of the instance.
Imports PrintManager.PrintManager.Enums
Imports Mireria.DataManager.Controle
Imports Mireria.Configuracao
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao.Enuns
Imports System.Drawing
Imports Mireria.DataManager.Modelo


Namespace PrintManager.Layouts.Bar
Public Class ComprovanteAdiantamento
    Private mAdiantamento As MesaAdiantamento
    Private listaLinhasCabecalho As New List(Of LinhaCabecalho)()
    Private mMesa As Mesa
    Private mTamanhoFonte As Short
    Private mQuantidadeCaracteresImprimiveis As Integer
    Private mLinhaSeparadora As String
    Private listaLinhas As New List(Of LinhaImpressao)()
    Private mControleEmpresa As ControleEmpresa
    Private mControleVendedor As ControleVendedor
    Private mControleMesa As ControleMesa

    Public Sub New(Adiantamento As MesaAdiantamento)
        mAdiantamento = Adiantamento
        ' The table is looked up by the advance's PedidoID; GetCabecalho later reads its
        ' CodigoAtendimento.
        mMesa = GetControleMesa.BuscarById(mAdiantamento.PedidoID)
        ' On 58mm paper the width is 36 characters at font size 7; otherwise the width comes from
        ' a matrix Impressao and the font size is 9.
        If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then
            mQuantidadeCaracteresImprimiveis = 36
            mTamanhoFonte = 7
        Else
            mQuantidadeCaracteresImprimiveis = (New Impressao(TipoImpressao.Matricial)).QuantidadeCaracteresImprimiveis
            mTamanhoFonte = 9
        End If
        ' The separator is exactly one printable line wide, for example 36 dashes on 58mm paper.
        mLinhaSeparadora = New String("-"c, mQuantidadeCaracteresImprimiveis)
    End Sub

    ''' <summary>
    ''' Header lines are added only when PMImprimirCabecalho is on. The seller is found by
    ''' CodigoAtendimento converted to an integer, and the company is the one whose Nome equals the
    ''' seller's Loja.
    ''' </summary>
    Public Function GetCabecalho() As List(Of LinhaCabecalho)
        If MireriaConfig.PMImprimirCabecalho Then
            Dim mVendedor = GetControleVendedor.BuscarById(CInt(mMesa.CodigoAtendimento))


            ' A null Loja becomes an empty string, and each single quote is doubled so that a name
            ' like O'Neil becomes O''Neil inside the SQL literal. Only the first matching company
            ' is used.
            Dim mEmpresa As Empresa = GetControleEmpresa.BuscarByWhere($"Nome='{If(mVendedor.Loja, "").Replace("'", "''")}'").FirstOrDefault()
            ' When no company matches, the three company lines are skipped but the date/time line
            ' is still added.
            If mEmpresa IsNot Nothing Then
            AdicionarCabecalho(mEmpresa.RazaoSocial, mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
            AdicionarCabecalho($"{mEmpresa.Endereco} {mEmpresa.Bairro}-{mEmpresa.UF}", mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
            Dim mDocumento = "CNPJ:"
            ' MEI mode changes only the label; the value printed is still the CNPJ field.
            If MireriaConfig.MEI_Ativado Then
                mDocumento = "CPF\CNPJ:"
            End If
            AdicionarCabecalho($"{mDocumento}{mEmpresa.CNPJ}        IE:{mEmpresa.IE}", mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
            End If
            ' DateTime.Now is formatted with the current culture's date and time pattern.
            AdicionarCabecalho($"Data/Hora {DateTime.Now}   ", mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
        End If
        Return listaLinhasCabecalho
    End Function

    Public Function GetImpressao() As List(Of LinhaImpressao)

        AdicionarLinha("", mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("COMPROVANTE DE ADIANTAMENTO DE PAGAMENTO", mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)

        ' Both branches are constants, so IIf evaluating both sides has no side effect. The label
        ' is reused in the third line and in the message text.
        Dim mDescricaoAtendimento As String = CStr(IIf(MireriaConfig.Vendas_PesquisarPorComanda, "COMANDA", "MESA"))
        AdicionarLinha($"{mDescricaoAtendimento}: {mAdiantamento.PedidoID} ", mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
        AdicionarLinha($"CLIENTE: {mAdiantamento.ClienteNome.ToUpper()}", mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
        AdicionarLinha(mLinhaSeparadora, mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        ' ValorPago always shows two decimals, e.g. 25.5 prints as 25.50, with the decimal
        ' separator taken from the current culture.
        Dim strMensagem = $"Por meio deste comprovamos o adiantamento de pagamento do cliente {mAdiantamento.ClienteNome} no valor de {mAdiantamento.ValorPago.ToString("0.00")} na {mDescricaoAtendimento} de número {mAdiantamento.PedidoID}."
        ' The message wraps at 40 characters, or at the narrower width the constructor chose.
        AdicionarDividirLinhas(strMensagem.ToUpper, Math.Min(40, mQuantidadeCaracteresImprimiveis), mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)

        AdicionarLinha("", mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        ' This caption is 40 characters, matching the 20 plus 20 columns of the row below.
        AdicionarLinha("FORMA                              VALOR", mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha(mLinhaSeparadora, mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
        ' The description is padded right to 20 and the amount padded left to 20. PadRight never
        ' truncates, so a description longer than 20 characters pushes the amount further right.
        AdicionarLinha($"{mAdiantamento.Descricao.PadRight(20)}{mAdiantamento.ValorPago.ToString("0.00").PadLeft(20)}", mTamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
        AdicionarLinha("", mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", mTamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        Return listaLinhas
    End Function

    ''' <summary>
    ''' Each line gets its own Tahoma font at the given size. The Short font size widens to Integer
    ''' on the call.
    ''' </summary>
    Private Sub AdicionarLinha(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
        Dim _linha As New LinhaImpressao
        _linha.Texto = texto
        Dim formatacao As New FormatacaoLinhaImpressao
        formatacao.Estilo = Estilo
        formatacao.Fonte = New Font("Tahoma", TamanhoFonte)
        _linha.Formatacao = formatacao
        _linha.Alinhamento = Alinhamento
        listaLinhas.Add(_linha)
    End Sub

    ''' <summary>
    ''' Same construction as AdicionarLinha, but the line goes to the header list.
    ''' </summary>
    Private Sub AdicionarCabecalho(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
        Dim _linha As New LinhaCabecalho
        _linha.Texto = texto
        Dim formatacao As New FormatacaoLinhaImpressao
        formatacao.Estilo = Estilo
        formatacao.Fonte = New Font("Tahoma", TamanhoFonte)
        _linha.Formatacao = formatacao
        _linha.Alinhamento = Alinhamento
        listaLinhasCabecalho.Add(_linha)
    End Sub

    ''' <summary>
    ''' The server-side controller is created once per instance, with its connection, Servidor and
    ''' Local all taken from ServidorTipo and the server location.
    ''' </summary>
    Private Function GetControleEmpresa() As ControleEmpresa
        If mControleEmpresa Is Nothing Then
            mControleEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Servidor))
            mControleEmpresa.Servidor = MireriaConfig.ServidorTipo
            mControleEmpresa.Local = TipoLocal.Servidor
        End If
        Return mControleEmpresa
    End Function

    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Servidor))
            mControleVendedor.Servidor = MireriaConfig.ServidorTipo
            mControleVendedor.Local = TipoLocal.Servidor
        End If
        Return mControleVendedor
    End Function


    Private Function GetControleMesa() As ControleMesa
        If mControleMesa Is Nothing Then
            ' The connection string comes from BAR_TipoBanco and the bar location, and Servidor
            ' is set from BAR_TipoBanco as well.
            mControleMesa = New ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = TipoLocal.Bar
        End If
        Return mControleMesa
    End Function

    ''' <summary>
    ''' Null or empty text adds nothing. Otherwise each piece returned by DividirString becomes its
    ''' own line with the same font, style and alignment.
    ''' </summary>
    Private Sub AdicionarDividirLinhas(strLinha As String, quantdadeCaracteres As Integer, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
        If String.IsNullOrEmpty(strLinha) = False Then
            For Each item In Util.Tools.DividirString(strLinha, quantdadeCaracteres)
                AdicionarLinha(item, TamanhoFonte, Estilo, Alinhamento)
            Next

        End If
    End Sub

End Class

End Namespace

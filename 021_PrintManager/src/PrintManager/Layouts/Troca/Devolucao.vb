' Builds the printable lines of a goods-return receipt for one Pedido, plus an optional header.
' Every line is stored with its text, a Tahoma font at a fixed size, a style and an alignment. The
' constructor fixes the issuing Empresa, looking it up by the order's origin store name when none
' is passed. GetImpressao writes the form fields, one block per item through GerarLayoutItem, the
' totals, the customer data and three signature areas, while GetCabecalho adds company data and
' the current time when the configuration enables a header. Both methods append to lists held in
' fields and return those same lists, so each call adds to what earlier calls produced.
Imports PrintManager.PrintManager.Enums
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.Configuracao.Modelos
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace PrintManager.Layouts.Troca
Public Class Devolucao
    Private mPedido As Pedido
    Private mEmpresa As Empresa

    ''' <summary>
    ''' Filled only by AdicionarCabecalho and returned as-is by GetCabecalho.
    ''' </summary>
    Private listaLinhasCabecalho As New List(Of LinhaCabecalho)


    ''' <summary>
    ''' Every body and header line uses this point size.
    ''' </summary>
    Private Const TAMANHO_FONTE As Integer = 10
    ''' <summary>
    ''' False until the first item block is written, then True for the rest of the object's life, so
    ''' two blank lines go before every item block except the first.
    ''' </summary>
    Private pularLinha As Boolean

#Region "Controle"
    ''' <summary>
    ''' Created on first use by the matching Get functions and reused after that.
    ''' </summary>
    Private mControleEmpresa As ControleEmpresa
    Private mControleVendedor As ControleVendedor
    Private mControleMercadoria As ControleMercadoria
#End Region
    ''' <summary>
    ''' Filled only by AdicionarLinha and returned as-is by GetImpressao.
    ''' </summary>
    Private listaLinhas As New List(Of LinhaImpressao)

    Public ReadOnly Property PedidoTroca As Pedido
        Get
            Return mPedido
        End Get
    End Property

    ''' <summary>
    ''' When empresa is Nothing, the company is searched by its Nome field using the order's
    ''' LojaOrigem, so PedidoTroca must not be Nothing in that case; if the search finds no match,
    ''' construction fails with an exception.
    ''' </summary>
    Public Sub New(PedidoTroca As Pedido, empresa As Empresa)
        mPedido = PedidoTroca
        mEmpresa = empresa
        If mEmpresa Is Nothing Then
            Dim empresas = GetControleEmpresa.BuscarByField("Nome", mPedido.LojaOrigem)
            ' ToList materialises the result before counting; when several companies share the
            ' name, the first one is used.
            If empresas.ToList.Count > 0 Then
                mEmpresa = empresas.FirstOrDefault
            Else
                Throw New Exception("Não é possível imprimir o comprovante selecionado")
            End If
        End If
    End Sub
    Public Function GetImpressao() As List(Of LinhaImpressao)
        Dim tipoDados As String
        Dim linha As String
        Dim CabecalhoNota As String
        ' The first enabled mode wins, in the order NFCe, SAT, MEI. Only tipoDados reaches the
        ' printout, as the label of the first form field.
        If MireriaConfig.NFCe_Ativado Then
            linha = mPedido.NFCe_NRO
            tipoDados = "NFCe"
        ElseIf MireriaConfig.SAT_Ativado Then
            linha = mPedido.NFCe_NRO
            tipoDados = "SAT"
        ElseIf MireriaConfig.MEI_Ativado Then
            linha = mPedido.NFCe_NRO
            tipoDados = "Número Doc"
        Else
            linha = mPedido.NumeroCupomFiscal
            tipoDados = "CUPOM FISCAL"
        End If

        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("COMPROVANTE DE DEVOLUCAO DE MERCADORIAS", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("------------------------------------------------", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        ' PadRight(21) plus the ten spaces in the format put the colon at position 32. "NFCe
        ' ORIGINAL" (13 chars) gets 8 pad spaces, and "CUPOM FISCAL ORIGINAL" is exactly 21, so it
        ' gets none.
        CabecalhoNota = String.Format("{0} ORIGINAL", tipoDados).PadRight(21)
        AdicionarLinha(String.Format("{0}          :________________", CabecalhoNota), TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("DATA ORIGINAL                  :____/____/______", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("TERMINAL ORIGINAL              :________________", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("                 TROCAS                ", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("------------------------------------------------", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        ' Math.Abs makes both totals positive whatever the sign of the stored quantity. Example:
        ' items of -2 at 10.00 and 1 at 5.50 give 3 units and 25.50.
        Dim totalProdutosTrocas As Integer = 0
        Dim totalValor As Decimal = 0.0
        For Each item In mPedido.Itens
            GerarLayoutItem(item)
            totalProdutosTrocas += Math.Abs(item.Quantidade)
            totalValor += Math.Abs(item.Quantidade) * item.Preco
        Next
        AdicionarLinha("------------------------------------------------", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        'Montando e imprimindo a linha com o total de itens da nota
        Dim stringTotalTrocas As String = String.Format("TOTAIS TROCAS:{0}", totalProdutosTrocas)
        ' Right-justifies the value on a 48-column line. "TOTAIS TROCAS:3" (15) plus "25.50" (5)
        ' is 20 characters, so 28 spaces go between them. If the combined text grows past 48,
        ' Space gets a negative count and throws.
        Dim tamanhoString As Integer = Len(stringTotalTrocas & totalValor.ToString("0.00"))
        AdicionarLinha(stringTotalTrocas & Space(48 - tamanhoString) & totalValor.ToString("0.00"), TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        ' Reads Cliente directly, so an order without a customer throws a NullReferenceException
        ' here.
        AdicionarLinha(String.Format("CLIENTE:{0}", mPedido.Cliente.NomeFantasia), TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha(String.Format("ENDEREÇO:{0},{1},{2}", mPedido.Cliente.Endereco, mPedido.Cliente.Cidade, mPedido.Cliente.UF), TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha(String.Format("CPF:{0}", mPedido.Cliente.CNPJ), TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        ' Three signature areas follow. Each has a title, a blank line, a 48-character rule and a
        ' blank line.
        AdicionarLinha("ASSINATURA DO CLIENTE", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("________________________________________________", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("ASSINATURA DO FUNCIONÁRIO", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("________________________________________________", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        AdicionarLinha("ASSINATURA DO GERENTE", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("________________________________________________", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)

        ' Returns the field itself, not a copy, so callers see any lines added by later calls.
        Return listaLinhas
    End Function
    ''' <summary>
    ''' Each item produces three lines: quantity times price with the line total right-aligned at
    ''' column 48, the description, and a code line.
    ''' </summary>
    Private Sub GerarLayoutItem(item As PedidoItem)
        Dim linha As String
        Dim cod As String

        If (pularLinha) Then
            AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
            AdicionarLinha("", TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        End If

        ' An item's own barcode wins whenever grid search is enabled and the barcode is present.
        ' Otherwise Vendas_TipoPesquisa decides, and the barcode and reference modes fall back to
        ' MercadoriaID when the merchandise field is empty.
        If (MireriaConfig.Modulos_PesquisaNaGrade And Not String.IsNullOrEmpty(item.CodigoBarras)) Then
            cod = "Cod. Barras: " & item.CodigoBarras
        Else
            Select Case MireriaConfig.Vendas_TipoPesquisa
                Case TipoPesquisa.Codigo
                    cod = "Codigo: " & item.MercadoriaID
                Case TipoPesquisa.CodigoBarra
                    If String.IsNullOrEmpty(item.Mercadoria.CodigoBarra) Then
                        cod = "Codigo: " & item.MercadoriaID
                    Else
                        cod = "Cod. Barras: " & item.Mercadoria.CodigoBarra
                    End If
                Case TipoPesquisa.Referencia
                    If String.IsNullOrEmpty(item.Mercadoria.Referencia) Then
                        cod = "Codigo: " & item.MercadoriaID
                    Else
                        cod = "Referencia: " & item.Mercadoria.Referencia
                    End If
            End Select
        End If
        ' If Vendas_TipoPesquisa matches none of the three cases, cod is still Nothing here, and
        ' String.Format renders it as empty. The line then starts with " - Unid.:".
        cod = String.Format("{0} - Unid.:{1} - ST:{2}", cod, item.Mercadoria.Unidade, item.Mercadoria.AliquotaCodigo)

        ' Example: quantity -2 at 10.00 gives "2     x     10.00" (17 chars), padded to 20. The
        ' line total "20.00" (5 chars) then gets 23 leading spaces, for 48 columns in all. A left
        ' part longer than 20 makes Space throw.
        Dim primeira = String.Format("{0}     x     {1}", Math.Abs(item.Quantidade), item.Preco.ToString("0.00"))
        linha = (primeira & Space(20 - Len(primeira)))

        primeira = String.Format("{0}", (Math.Abs(item.Quantidade) * item.Preco).ToString("0.00"))
        linha = (linha & Space(28 - Len(primeira)) & primeira)

        AdicionarLinha(linha, TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha(item.DescricaoItem, TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha(cod, TAMANHO_FONTE, FontStyle.Regular, TipoAlinhamento.PADRAO)
        pularLinha = True

    End Sub

    ''' <summary>
    ''' Adds lines only when PMImprimirCabecalho is on. Otherwise it returns the list unchanged,
    ''' which is empty unless an earlier call filled it.
    ''' </summary>
    Public Function GetCabecalho() As List(Of LinhaCabecalho)
        If MireriaConfig.PMImprimirCabecalho Then
            ' The seller is fetched by the order's VendedorID on every enabled call.
            Dim vendedor = GetControleVendedor.BuscarById(mPedido.VendedorID)
            If mEmpresa Is Nothing Then
                mEmpresa = GetControleEmpresa.BuscarByField("Nome", vendedor.Loja).FirstOrDefault
            End If
            AdicionarCabecalho(mEmpresa.RazaoSocial, TAMANHO_FONTE, FontStyle.Bold, TipoAlinhamento.PADRAO)


            AdicionarCabecalho($"{mEmpresa.Endereco} {mEmpresa.Bairro}-{mEmpresa.UF}", TAMANHO_FONTE, FontStyle.Bold, TipoAlinhamento.PADRAO)
            Dim strCNPJ = "CNPJ:"
            ' MEI mode only changes the label; the value printed is still mEmpresa.CNPJ.
            If MireriaConfig.MEI_Ativado Then strCNPJ = "CPF\CNPJ:"
            AdicionarCabecalho($"{strCNPJ}{mEmpresa.CNPJ}        IE:{mEmpresa.IE}", TAMANHO_FONTE, FontStyle.Bold, TipoAlinhamento.PADRAO)
            ' Only the first argument appears in the format, so this line prints the local time at
            ' the moment of the call.
            AdicionarCabecalho(String.Format("Data/Hora {0}   ", Date.Now, mEmpresa.IE), TAMANHO_FONTE, FontStyle.Bold, TipoAlinhamento.PADRAO)
        End If
        Return listaLinhasCabecalho
    End Function
    ''' <summary>
    ''' Cuts texto into chunks of limitedaLinha characters joined by CRLF, with the remainder last.
    ''' Example: 70 characters at 32 give two full chunks and a 6-character tail. A length that is
    ''' an exact multiple ends with a CRLF and an empty tail, and a limit of 0 throws on division.
    ''' </summary>
    Private Shared Function FormataTexto(ByVal texto As String, ByVal limitedaLinha As Long) As String
        Dim StrRetorno As String
        Dim i As Long
        Dim qtdeLinhas As Long
        qtdeLinhas = texto.Length \ limitedaLinha
        For i = 0 To qtdeLinhas - 1
            StrRetorno &= texto.Substring(i * limitedaLinha, limitedaLinha) & vbCrLf
        Next i
        StrRetorno &= texto.Substring(qtdeLinhas * limitedaLinha, texto.Length Mod limitedaLinha)
        Return StrRetorno
    End Function
    ''' <summary>
    ''' Maps the configured font size to the characters per line used for wrapping, and adds a
    ''' trailing CRLF. Any size other than 10, 12, 14, 16 or 18 yields Nothing.
    ''' </summary>
    Private Shared Function TratarFonteTexto(ByVal strTexto As String) As String
        Select Case MireriaConfig.BAR_ViasTamanhoFonte
            Case 10
                Return FormataTexto(strTexto, 32) & vbCrLf
            Case 12
                Return FormataTexto(strTexto, 27) & vbCrLf
            Case 14
                Return FormataTexto(strTexto, 22) & vbCrLf
            Case 16
                Return FormataTexto(strTexto, 19) & vbCrLf
            Case 18
                Return FormataTexto(strTexto, 18) & vbCrLf
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' All three controller getters build their controller once per Devolucao. Each uses the
    ''' connection string for the configured server type at the local site, and sets Servidor and
    ''' Local to match.
    ''' </summary>
    Private Function GetControleEmpresa() As ControleEmpresa
        If mControleEmpresa Is Nothing Then
            mControleEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleEmpresa.Servidor = MireriaConfig.ServidorTipo
            mControleEmpresa.Local = TipoLocal.Local
        End If
        Return mControleEmpresa
    End Function
    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleVendedor.Servidor = MireriaConfig.ServidorTipo
            mControleVendedor.Local = TipoLocal.Local
        End If
        Return mControleVendedor
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
            mControleMercadoria.Local = TipoLocal.Local
        End If
        Return mControleMercadoria
    End Function

    ''' <summary>
    ''' Same shape as AdicionarLinha but writes to the header list. The style is stored in Estilo,
    ''' not baked into the Font.
    ''' </summary>
    Private Sub AdicionarCabecalho(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As Enums.TipoAlinhamento)
        Dim linha As New LinhaCabecalho
        linha.Texto = texto
        Dim format As New FormatacaoLinhaImpressao
        format.Estilo = Estilo
        format.Fonte = New Font("Tahoma", TamanhoFonte)
        linha.Formatacao = format
        linha.Alinhamento = Alinhamento
        listaLinhasCabecalho.Add(linha)
    End Sub

    ''' <summary>
    ''' A new Tahoma font is made for every line at the given size, and the line is appended to the
    ''' list that GetImpressao returns.
    ''' </summary>
    Private Sub AdicionarLinha(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As Enums.TipoAlinhamento)
        Dim linha As New LinhaImpressao
        linha.Texto = texto
        Dim format As New FormatacaoLinhaImpressao
        format.Estilo = Estilo
        format.Fonte = New Font("Tahoma", TamanhoFonte)
        linha.Formatacao = format
        linha.Alinhamento = Alinhamento
        listaLinhas.Add(linha)
    End Sub
End Class
End Namespace

' Builds the printable lines of an exchange receipt for a sale order. The constructor resolves the
' store of origin through the company controller and fails when no store matches. GetImpressao
' then appends, at font size 7 and wrapped at 48 characters, the receipt title, store, fiscal
' document, sale date, the store's exchange message and the last exchange date. GetCabecalho adds
' an optional header for the store of the order's seller. Lines go through AdicionarDividirLinhas
' into AdicionarLinha, and header lines through AdicionarCabecalho, each list held in a field and
' returned by its method.
Option Strict On
Option Explicit On

Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Enumerador
Imports Mireria.DataManager.Modelo
Imports System.Drawing
Imports PrintManager.Util

Namespace PrintManager.Layouts.Troca
    Public Class Comprovante

#Region "Atributos"


        'objeto do layout
        Dim mPedido As Pedido
        Dim mEmpresa As Empresa

        Dim listaLinhasCabecalho As New List(Of LinhaCabecalho)
        ''' <summary>
        ''' Width used to split body text into lines, matching the 48-character dash separator.
        ''' </summary>
        Const QUANTIDADE_CARACTERES As Integer = 48
        Const TAMANHO_FONTE As Integer = 7

#End Region

#Region "Propriedades"

        Public ReadOnly Property PedidoTroca As Pedido
            Get
                Return mPedido
            End Get
        End Property

#End Region

#Region "Construtor"
        Sub New(PedidoTroca As Pedido)
            mPedido = PedidoTroca
            ' Searches companies whose "Nome" field equals the order's LojaOrigem and keeps the
            ' first match; with no match the exception stops construction, so mEmpresa is set on
            ' every constructed instance.
            Dim _listempresa = GetControleEmpresa().BuscarByField("Nome", mPedido.LojaOrigem)
            If _listempresa.ToList.Count > 0 Then
                mEmpresa = _listempresa.FirstOrDefault
            Else
                Throw New Exception("Não é possível imprimir o comprovante selecionado")
            End If
            _listempresa = Nothing
        End Sub

#End Region

#Region "Metodos Sub"

        ''' <summary>
        ''' Body lines returned as the field itself; every GetImpressao call on the same instance
        ''' appends to this list again.
        ''' </summary>
        Dim listaLinhas As New List(Of LinhaImpressao)

        Public Function GetImpressao() As List(Of LinhaImpressao)
            Dim cDocTexto As String = String.Empty
            Dim cDocNumero As String = String.Empty

            ' Flags are tested in order NFCe, SAT, MEI; NFCe and SAT print the NFCe number, MEI
            ' and the default print the fiscal coupon number.
            If (MireriaConfig.NFCe_Ativado) Then
                cDocNumero = CStr(mPedido.NFCe_NRO)
                cDocTexto = "NFCe"
            ElseIf (MireriaConfig.SAT_Ativado) Then
                cDocNumero = CStr(mPedido.NFCe_NRO)
                cDocTexto = "SAT/MFe"
            ElseIf (MireriaConfig.MEI_Ativado) Then
                cDocNumero = mPedido.NumeroCupomFiscal
                cDocTexto = "Número Doc"
            Else
                cDocNumero = mPedido.NumeroCupomFiscal
                cDocTexto = "CUPOM FISCAL"
            End If
            ' An NFCe number of 0 turns into the string "0", so the fiscal coupon number is
            ' printed instead.
            If (cDocNumero = "0") Then cDocNumero = mPedido.NumeroCupomFiscal

            ' AdicionarDividirLinhas skips empty text, so this and the other "" calls add no blank
            ' line to the output.
            AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarDividirLinhas("           COMPROVANTE PARA TROCA               ", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarDividirLinhas("------------------------------------------------", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)

            AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            ' Twelve spaces indent the store, document and date lines; the text after them is
            ' still split at 48 characters.
            AdicionarDividirLinhas(Space(12) & String.Format("Loja:    :{0}", Dep.Uteis.nz(mEmpresa.NomeFantasia, mEmpresa.RazaoSocial)), QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarDividirLinhas(Space(12) & String.Format("{0}:    :{1}", cDocTexto, cDocNumero), QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarDividirLinhas(Space(12) & String.Format("Data:    :{0}", mPedido.DataVenda.ToShortDateString), QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)

            Dim strAgrupar As String = CStr(IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa"))

            AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarDividirLinhas(mEmpresa.TrocaMensagem, QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarDividirLinhas("TROCA PODE SER EFETUADA ATÉ O DIA :", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            ' The last exchange date is the sale date plus TrocaPrazoDias days; for a 30-day term
            ' it prints the sale day plus 30 followed by "(30 DIAS)". ToShortDateString follows
            ' the current culture.
            AdicionarDividirLinhas($"{DateAdd(DateInterval.Day, mEmpresa.TrocaPrazoDias, mPedido.DataVenda).ToShortDateString} ({mEmpresa.TrocaPrazoDias} DIAS)", QUANTIDADE_CARACTERES, TAMANHO_FONTE, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)

            Return listaLinhas
        End Function

        Public Function GetCabecalho() As List(Of LinhaCabecalho)

            If MireriaConfig.PMImprimirCabecalho Then
                ' The header store comes from the seller's Loja, not from LojaOrigem, so it can
                ' differ from the store named in the body.
                Dim Vendedor As Vendedor = GetControleVendedor().BuscarById(mPedido.VendedorID)
                Dim _Empresa = GetControleEmpresa().BuscarByField("Nome", Vendedor.Loja).FirstOrDefault

                ' When no company matches the seller's store, no header lines are added.
                If _Empresa IsNot Nothing Then
                With _Empresa
                    AdicionarCabecalho(CStr(Dep.Uteis.nz(.NomeFantasia, .RazaoSocial)), 7, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                    AdicionarCabecalho(String.Format("{0} {1}-{2}", .Endereco, .Bairro, .UF), 7, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                    Dim strCpf As String = "CNPJ:"
                    If (MireriaConfig.MEI_Ativado) Then
                        strCpf = "CPF\" & strCpf
                    End If
                    AdicionarCabecalho(String.Format("{0}{1}        IE:{2}", strCpf, .CNPJ, .IE), 7, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                    AdicionarCabecalho(String.Format("Data/Hora {0}   ", DateTime.Now, .IE), 7, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                End With
                End If
            End If

            Return listaLinhasCabecalho
        End Function

        ''' <summary>
        ''' Cuts the text into pieces of limitedaLinha characters joined by CRLF, with the remainder
        ''' last; 70 characters at a limit of 32 give pieces of 32, 32 and 6.
        ''' </summary>
        Private Shared Function FormataTexto(texto As String, limitedaLinha As Long) As String
            Dim letras As Long = texto.Length \ limitedaLinha
            Dim strRetorno As String

            For i As Long = 0 To letras - 1
                strRetorno &= texto.Substring(CType(i * limitedaLinha, Integer), CType(limitedaLinha, Integer)) & vbCrLf
            Next i

            strRetorno &= texto.Substring(CInt(letras * limitedaLinha), CType(texto.Length Mod limitedaLinha, Integer))

            Return strRetorno
        End Function

        Private Shared Function TratarFonteTexto(strTexto As String) As String
            ' Maps font size to characters per line (10→32, 12→27, 14→22, 16→19, 18→18); any other
            ' size returns Nothing.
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
            End Select

            Return Nothing
        End Function

        ''' <summary>
        ''' Null or empty text adds nothing; otherwise each piece returned by Tools.DividirString
        ''' for the given width becomes its own line with the same font, style and alignment.
        ''' </summary>
        Private Sub AdicionarDividirLinhas(strLinha As String, quantdadeCaracteres As Integer, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As PrintManager.Enums.TipoAlinhamento)
            If (Not String.IsNullOrEmpty(strLinha)) Then
                For Each partegrande As String In Tools.DividirString(strLinha, quantdadeCaracteres)
                    AdicionarLinha(partegrande, TamanhoFonte, Estilo, Alinhamento)
                Next
            End If
        End Sub

#Region "Controles"
        Private mControleEmpresa As ControleEmpresa
        ''' <summary>
        ''' Created on first use from the configured server type and the Desktop location, then
        ''' cached; the constructor and GetCabecalho share this instance.
        ''' </summary>
        Private Function GetControleEmpresa() As ControleEmpresa
            If mControleEmpresa Is Nothing Then
                mControleEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Desktop))
                mControleEmpresa.Servidor = MireriaConfig.ServidorTipo
                mControleEmpresa.Local = Configuracao.Enuns.TipoLocal.Desktop
            End If
            Return mControleEmpresa
        End Function

        Private mControleVendedor As ControleVendedor
        Private Function GetControleVendedor() As ControleVendedor
            If mControleVendedor Is Nothing Then
                mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Desktop))
                mControleVendedor.Servidor = MireriaConfig.ServidorTipo
                mControleVendedor.Local = Configuracao.Enuns.TipoLocal.Desktop
            End If
            Return mControleVendedor
        End Function

        Private mControleMercadoria As ControleMercadoria
        Private Function GetControleMercadoria() As ControleMercadoria
            If mControleMercadoria Is Nothing Then
                mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Desktop))
                mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
                mControleMercadoria.Local = Configuracao.Enuns.TipoLocal.Desktop
            End If
            Return mControleMercadoria
        End Function
#End Region

        Private Sub AdicionarCabecalho(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As PrintManager.Enums.TipoAlinhamento)
            Dim LinhaImpressao As New LinhaCabecalho
            LinhaImpressao.Texto = texto

            Dim FormatacaoLinhaImpressao As New FormatacaoLinhaImpressao
            FormatacaoLinhaImpressao.Estilo = Estilo
            FormatacaoLinhaImpressao.Fonte = New Font("Tahoma", CSng(TamanhoFonte))
            LinhaImpressao.Formatacao = FormatacaoLinhaImpressao
            LinhaImpressao.Alinhamento = Alinhamento
            listaLinhasCabecalho.Add(LinhaImpressao)
        End Sub

        Private Sub AdicionarLinha(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As PrintManager.Enums.TipoAlinhamento)
            Dim LinhaImpressao As New LinhaImpressao
            LinhaImpressao.Texto = texto

            Dim FormatacaoLinhaImpressao As New FormatacaoLinhaImpressao
            FormatacaoLinhaImpressao.Estilo = Estilo
            ' Only the family and size go into the Font; the style travels separately in Estilo.
            FormatacaoLinhaImpressao.Fonte = New Font("Tahoma", CSng(TamanhoFonte))
            LinhaImpressao.Formatacao = FormatacaoLinhaImpressao
            LinhaImpressao.Alinhamento = Alinhamento
            listaLinhas.Add(LinhaImpressao)
        End Sub


#End Region

    End Class

End Namespace

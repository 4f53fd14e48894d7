' Builds the printable lines of a store-credit voucher for the CreditoCliente and Empresa given to
' the constructor. GetImpressao appends the body to an instance list: the linked fiscal document
' number, the voucher code, the store's identification, the credit date, the amount and a
' signature line. GetCabecalho appends an optional store header to a second list. Both go through
' AdicionarLinha or AdicionarCabecalho, which wrap each text in a line object with a Tahoma font
' of the requested size. The body is laid out for 48-character lines, the width of the dash and
' equals separators.
Option Strict On
Option Explicit On

Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Enumerador
Imports Mireria.DataManager.Modelo
Imports System.Drawing

Namespace PrintManager.Layouts.Credito
    Public Class ContraVale

#Region "Atributos"

        'objeto do layout
        Dim mCredito As CreditoCliente
        Dim mEmpresa As Empresa

        ''' <summary>
        ''' Header lines collected by GetCabecalho; the method returns this same list, so each call
        ''' appends to what earlier calls left in it.
        ''' </summary>
        Dim listaLinhasCabecalho As New List(Of LinhaCabecalho)

#End Region

#Region "Propriedades"

        Public ReadOnly Property Credito As CreditoCliente
            Get
                Return mCredito
            End Get
        End Property

#End Region

#Region "Construtor"

        Sub New(CreditoCliente As CreditoCliente, Empresa As Empresa)
            mCredito = CreditoCliente
            mEmpresa = Empresa
        End Sub

#End Region

#Region "Metodos Sub"

        ''' <summary>
        ''' Body lines collected by GetImpressao and returned as the field itself; a second call on
        ''' the same instance appends a second copy of the voucher to the list.
        ''' </summary>
        Dim listaLinhas As New List(Of LinhaImpressao)

        Public Function GetImpressao() As List(Of LinhaImpressao)
            Dim cDoc As String
            Dim cDocNumero As String = mCredito.ResgistroFiscal

            ' The checks run in order NFCe, SAT, MEI, so when several flags are on the first one
            ' decides the label; with none on, the fiscal-coupon label is used.
            If (MireriaConfig.NFCe_Ativado) Then
                cDoc = "Número da NFCe Vinculada:        "
            ElseIf (MireriaConfig.SAT_Ativado) Then
                cDoc = "Número do SAT Vinculada:         "
            ElseIf (MireriaConfig.MEI_Ativado) Then
                cDoc = "Número do Doc. Vinculado:         "
            Else
                cDoc = "Número do Cupom Fiscal Vinculado:"
            End If

            AdicionarLinha("", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("------------------------------------------------", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            ' The label is padded with spaces and the number is right-aligned in 15 characters to
            ' fill the 48-character line; for example the coupon label is 33 characters, and a
            ' number "123" gets 12 leading spaces, giving 33 + 15 = 48. PadLeft never truncates,
            ' so a number longer than 15 characters widens the line.
            AdicionarLinha(String.Format("{0}", cDoc & cDocNumero.PadLeft(15)), 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("------------------------------------------------", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)

            AdicionarLinha(String.Format("           CONTRA VALE - CODIGO: {0}", mCredito.ID), 10, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("------------------------------------------------", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)

            AdicionarLinha("", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha(mEmpresa.RazaoSocial, 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha(mEmpresa.Endereco, 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha(String.Format("Fone:{0}", mEmpresa.Fone), 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            ' The date and time are converted with the default String.Format conversion, so their
            ' layout follows the current culture.
            AdicionarLinha(String.Format("Data do crédito: {0}", mCredito.Lancamento_DataHora), 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)

            AdicionarLinha("", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("================================================", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            ' "VALOR DO CONTRA VALE " is 21 characters and the amount is right-aligned in 27,
            ' giving 48; for example a value of 12.5 becomes "12.50" preceded by 22 spaces. The
            ' "0.00" format uses the current culture's decimal separator.
            AdicionarLinha(String.Format("VALOR DO CONTRA VALE {0}", mCredito.Valor.ToString("0.00").PadLeft(27)), 10, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("================================================", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("ASSINATURA LOJA: __________________", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)
            AdicionarLinha("", 10, FontStyle.Regular, PrintManager.Enums.TipoAlinhamento.PADRAO)

            Return listaLinhas
        End Function

        Public Function GetCabecalho() As List(Of LinhaCabecalho)

            ' When the configuration flag is off nothing is added and the header list is returned
            ' unchanged.
            If MireriaConfig.PMImprimirCabecalho Then

                With mEmpresa
                    ' The store name line is built from NomeFantasia with RazaoSocial as the
                    ' second argument to Dep.Uteis.nz, and CStr turns the result into text.
                    AdicionarCabecalho(CStr(Dep.Uteis.nz(.NomeFantasia, .RazaoSocial)), 10, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                    AdicionarCabecalho(String.Format("{0} {1}-{2}", .Endereco, .Bairro, .UF), 10, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                    Dim strCpf As String = "CNPJ:"
                    ' Under MEI the label becomes "CPF\CNPJ:", so the same line serves both
                    ' document types.
                    If (MireriaConfig.MEI_Ativado) Then
                        strCpf = "CPF\" & strCpf
                    End If
                    AdicionarCabecalho(String.Format("{0}{1}        IE:{2}", strCpf, .CNPJ, .IE), 10, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                    ' The header shows the moment it is built, not the credit date printed in the
                    ' body.
                    AdicionarCabecalho(String.Format("Data/Hora {0}   ", DateTime.Now, .IE), 10, FontStyle.Bold, PrintManager.Enums.TipoAlinhamento.PADRAO)
                End With
            End If

            Return listaLinhasCabecalho
        End Function

        ''' <summary>
        ''' Cuts the text into pieces of limitedaLinha characters joined by CRLF, with the remainder
        ''' last. For 70 characters and a limit of 32: letras = 2, pieces 0–31 and 32–63 each get a
        ''' CRLF, then the last 6 characters are added. For exactly 64 characters the final
        ''' Substring takes 0 characters, so the result ends with a CRLF; empty text returns an
        ''' empty string.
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
            ' Maps the configured font size to characters per line (10→32, 12→27, 14→22, 16→19,
            ' 18→18) and adds a trailing CRLF after the wrapped text.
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

            ' Any font size not listed above yields Nothing instead of text.
            Return Nothing
        End Function

#Region "Controles"
        Private mControleEmpresa As ControleEmpresa
        ''' <summary>
        ''' Creates the controller on first use with the connection string for the configured server
        ''' type and the Desktop location, then caches it for the life of this instance; the two
        ''' other getters below follow the same pattern.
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
            ' Only the size and the Tahoma family go into the Font; the bold or regular style is
            ' kept separately in Estilo. A new Font object is created for every line.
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
            FormatacaoLinhaImpressao.Fonte = New Font("Tahoma", CSng(TamanhoFonte))
            LinhaImpressao.Formatacao = FormatacaoLinhaImpressao
            LinhaImpressao.Alinhamento = Alinhamento
            listaLinhas.Add(LinhaImpressao)
        End Sub

#End Region

    End Class

End Namespace

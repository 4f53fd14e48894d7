Imports CalraRio.Mireria.Fiscal.Interface
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports Mireria.Configuracao
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

Namespace Fiscal
''' <summary>
''' The fiscal printer of the till: one instance, made by GetInstancia for the model the settings
''' name (MireriaConfig.TEF_ModeloImpressora), that hands each IECF and IECF_INFORMACOES call to
''' that model's driver. SetInstancia picks the driver again after the settings change.
''' </summary>
Public Class ECF
    Implements IECF, IECF_INFORMACOES

    ''' <summary>Closing text of a coupon when the session has no coupon message.</summary>
    Public Const STR_MSG_PADRAO As String = vbCrLf & "OBRIGADO, VOLTE SEMPRE!"

    ''' <summary>The supervisor who authorised the cancellation under way.</summary>
    Public Shared Property NomeUsuarioCancelamento As String = String.Empty

    Private Shared mInstancia As ECF
    Private Shared ReadOnly mLock As New Object

    Private ReadOnly mDriver As IECF
    Private ReadOnly mModelo As ModeloImpressora

    Private Sub New(modelo As ModeloImpressora)
        mModelo = modelo
        mDriver = CriarDriver(modelo)
    End Sub

    Public Shared Function GetInstancia() As ECF
        SyncLock mLock
            If mInstancia Is Nothing Then mInstancia = New ECF(MireriaConfig.TEF_ModeloImpressora)
            Return mInstancia
        End SyncLock
    End Function

    Public Shared Sub SetInstancia()
        SyncLock mLock
            mInstancia = New ECF(MireriaConfig.TEF_ModeloImpressora)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The driver for the model. With NFC-e, SAT or MEI on, coupons are documents of those modes
    ''' and print through NFCeImpressora.
    ''' </summary>
    Private Shared Function CriarDriver(modelo As ModeloImpressora) As IECF
        If modelo = ModeloImpressora.NFCeImpressora OrElse MireriaConfig.NFCe_Ativado OrElse MireriaConfig.SAT_Ativado OrElse MireriaConfig.MEI_Ativado Then
            Return New NFCeImpressora.NFCeImpressora()
        End If
        Select Case modelo
            Case ModeloImpressora.BEMATECH, ModeloImpressora.MODELO_ECF_PATY
                Return New BematechFI.BamatechFI()
            Case ModeloImpressora.EPSON
                Return New Epson.Epsonclass()
            Case ModeloImpressora.SWEDA
                Return New Sweda.SwedaClass()
            Case ModeloImpressora.FISCNET, ModeloImpressora.URANO
                ' Its driver talks over a channel that only AbrirPorta opens.
                Dim fiscNet As New FiscNet.FiscNetClass()
                fiscNet.AbrirPorta()
                Return fiscNet
            Case ModeloImpressora.DARUMA, ModeloImpressora.DARUMAFS600, ModeloImpressora.DarumaMFD_A02_RS232, ModeloImpressora.DarumaMFD_A02_USB
                Return New DarumaFS600Class()
            Case ModeloImpressora.RESTAURANTE_BEMATECH
                Return New RestauranteBematech.RestauranteBematechClass()
            Case ModeloImpressora.RESTAURANTE_DARUMA
                Return New RestauranteDaruma.RestauranteDarumaClass()
            Case ModeloImpressora.RESTAURANTE_ELGINNIX
                Return New RestauranteElginNix.RestauranteElginNixClass()
            Case ModeloImpressora.RESTAURANTE_GENERICA
                Return New RestauranteGenerica.RestauranteGenericaClass()
            Case Else
                Throw New NotSupportedException($"Modelo de impressora não suportado: {modelo}")
        End Select
    End Function

    ''' <summary>
    ''' The product's tax code as the printers take it: "F", "I" and "N" doubled (FF, II, NN) and a
    ''' numbered rate ("1", "T01", "01") as its two-digit index; anything else unchanged.
    ''' </summary>
    Public Shared Function ConverterAliquota(codigo As String) As String
        Dim c As String = If(codigo, String.Empty).Trim.ToUpper
        Select Case c
            Case "F", "FF", "F1"
                Return "FF"
            Case "I", "II", "I1"
                Return "II"
            Case "N", "NN", "N1"
                Return "NN"
        End Select
        Dim numero As String = c.TrimStart("T"c)
        Dim indice As Integer
        If numero.Length > 0 AndAlso numero.Length <= 2 AndAlso Integer.TryParse(numero, indice) Then Return indice.ToString("00")
        Return c
    End Function

    ''' <summary>The printers whose guillotine the drivers work (AcionarGilhotina).</summary>
    Public Function SuportaCortePapel() As Boolean
        Select Case mModelo
            Case ModeloImpressora.BEMATECH, ModeloImpressora.EPSON, ModeloImpressora.SWEDA
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>COO of the last fiscal coupon.</summary>
    Public ReadOnly Property NumeroUltimoCF As String
        Get
            Return Info.NumeroCupomFiscal
        End Get
    End Property

    ''' <summary>
    ''' Weight on the scale of the settings (Balanca_Porta, at the speed of the Balanca_BaudRate
    ''' code), in kg: the scale answers an ENQ with its reading in grams, ended by ETX.
    ''' </summary>
    Public Function GetPesoBalanca() As Decimal
        Using porta As New IO.Ports.SerialPort(MireriaConfig.Balanca_Porta, Formatacao.ConverterBaudRate(MireriaConfig.Balanca_BaudRate))
            porta.ReadTimeout = 3000
            porta.Open()
            porta.Write(Chr(5))
            Dim digitos As String = New String(porta.ReadTo(Chr(3)).Where(Function(ch) Char.IsDigit(ch)).ToArray)
            If digitos = String.Empty Then Return 0
            Return CDec(digitos) / 1000D
        End Using
    End Function

    ''' <summary>A PrintManager layout (vouchers, slips) on the till's non-fiscal printer.</summary>
    Public Sub ImprimirDocumentoPrintManager(documento As List(Of Global.PrintManager.LinhaImpressao), cabecalho As List(Of Global.PrintManager.LinhaCabecalho))
        Dim impressao As New Global.PrintManager.PrintManager.Impressao(Global.Mireria.Configuracao.Enuns.TipoImpressao.Nao_Fiscal)
        impressao.Imprimir(documento, cabecalho)
    End Sub

    Private ReadOnly Property Info As IECF_INFORMACOES
        Get
            Return CType(mDriver, IECF_INFORMACOES)
        End Get
    End Property

#Region "IECF"
    Public Sub AbrirCupomFiscal() Implements IECF.AbrirCupomFiscal
        mDriver.AbrirCupomFiscal()
    End Sub

    Public Sub AbrirCupomFiscal(cliente As Global.Mireria.DataManager.Modelo.Cliente) Implements IECF.AbrirCupomFiscal
        mDriver.AbrirCupomFiscal(cliente)
    End Sub

    Public Sub AbrirPorta() Implements IECF.AbrirPorta
        mDriver.AbrirPorta()
    End Sub

    Public Sub AbrirGerencial() Implements IECF.AbrirGerencial
        mDriver.AbrirGerencial()
    End Sub

    Public Sub AbrirGerencial(indice As Short) Implements IECF.AbrirGerencial
        mDriver.AbrirGerencial(indice)
    End Sub

    Public Sub AbrirGerencial(tipoGerencial As Gerenciais) Implements IECF.AbrirGerencial
        mDriver.AbrirGerencial(tipoGerencial)
    End Sub

    Public Sub AbrirVinculado(formaPagamento As String, valorFormaPagamento As Decimal, numeroCupom As String) Implements IECF.AbrirVinculado
        mDriver.AbrirVinculado(formaPagamento, valorFormaPagamento, numeroCupom)
    End Sub

    Public Sub AbrirGaveta() Implements IECF.AbrirGaveta
        mDriver.AbrirGaveta()
    End Sub

    Public Sub AcionarGilhotina() Implements IECF.AcionarGilhotina
        mDriver.AcionarGilhotina()
    End Sub

    Public Sub AcrescentarUmCentavo(Optional numeroItem As Long = 1) Implements IECF.AcrescentarUmCentavo
        mDriver.AcrescentarUmCentavo(numeroItem)
    End Sub

    Public Sub AcrescentarValorItem(valor As Decimal) Implements IECF.AcrescentarValorItem
        mDriver.AcrescentarValorItem(valor)
    End Sub

    Public Sub AvancarPapel(linhas As Integer, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial) Implements IECF.AvancarPapel
        mDriver.AvancarPapel(linhas, tipoDoc)
    End Sub

    Public Sub CancelarCupom(Optional vendaNaoSalva As Boolean = False) Implements IECF.CancelarCupom
        mDriver.CancelarCupom(vendaNaoSalva)
    End Sub

    Public Sub CancelarItem(numeroItem As Integer) Implements IECF.CancelarItem
        mDriver.CancelarItem(numeroItem)
    End Sub

    Public Sub CancelarItem() Implements IECF.CancelarItem
        mDriver.CancelarItem()
    End Sub

    Public Sub ConfigurarRelatorios() Implements IECF.ConfigurarRelatorios
        mDriver.ConfigurarRelatorios()
    End Sub

    Public Sub EfetuarPagamento(forma As String, valor As Decimal) Implements IECF.EfetuarPagamento
        mDriver.EfetuarPagamento(forma, valor)
    End Sub

    Public Sub EmitirLeituraX() Implements IECF.EmitirLeituraX
        mDriver.EmitirLeituraX()
    End Sub

    Public Function ReceberLeituraX() As String Implements IECF.ReceberLeituraX
        Return mDriver.ReceberLeituraX()
    End Function

    Public Sub EmitirMemoriaFiscal(dataInicial As Date, dataFinal As Date, simples As Boolean, modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
        mDriver.EmitirMemoriaFiscal(dataInicial, dataFinal, simples, modo)
    End Sub

    Public Sub EmitirMemoriaFiscal(crzInicial As Integer, crzFinal As Integer, simples As Boolean, modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
        mDriver.EmitirMemoriaFiscal(crzInicial, crzFinal, simples, modo)
    End Sub

    Public Sub EmitirMemoriaFiscalAutomatica() Implements IECF.EmitirMemoriaFiscalAutomatica
        mDriver.EmitirMemoriaFiscalAutomatica()
    End Sub

    Public Sub EmitirEspelhoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirEspelhoMFD
        mDriver.EmitirEspelhoMFD(dataInicial, dataFinal)
    End Sub

    Public Sub EmitirEspelhoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirEspelhoMFD
        mDriver.EmitirEspelhoMFD(cooInicial, cooFinal)
    End Sub

    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirArquivoMFD
        mDriver.EmitirArquivoMFD(dataInicial, dataFinal)
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirArquivoMFD
        mDriver.EmitirArquivoMFD(cooInicial, cooFinal)
    End Sub

    Public Sub EmitirMeiosPagto(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirMeiosPagto
        mDriver.EmitirMeiosPagto(dataInicial, dataFinal)
    End Sub

    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date, tipoDownload As Integer) Implements IECF.EmitirArquivoMFD
        mDriver.EmitirArquivoMFD(dataInicial, dataFinal, tipoDownload)
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer, tipoDownload As Integer) Implements IECF.EmitirArquivoMFD
        mDriver.EmitirArquivoMFD(cooInicial, cooFinal, tipoDownload)
    End Sub

    Public Sub EmitirIdentificacaoPAFECF() Implements IECF.EmitirIdentificacaoPAFECF
        mDriver.EmitirIdentificacaoPAFECF()
    End Sub

    Public Sub EmitirReducaoZ() Implements IECF.EmitirReducaoZ
        mDriver.EmitirReducaoZ()
    End Sub

    Public Sub EmitirSangria(valor As Decimal, mensagem As String) Implements IECF.EmitirSangria
        mDriver.EmitirSangria(valor, mensagem)
    End Sub

    Public Sub EmitirSintegra(dataInicial As Date, dataFinal As Date, Optional registro As Short = 0, Optional convenio As String = "1") Implements IECF.EmitirSintegra
        mDriver.EmitirSintegra(dataInicial, dataFinal, registro, convenio)
    End Sub

    Public Sub EmitirSuprimento(valor As Decimal, mensagem As String) Implements IECF.EmitirSuprimento
        mDriver.EmitirSuprimento(valor, mensagem)
    End Sub

    Public Sub EmitirDAVGerencial(dados As ArrayList) Implements IECF.EmitirDAVGerencial
        mDriver.EmitirDAVGerencial(dados)
    End Sub

    Public Sub FecharRelatorio(tipoRelatorio As TipoRelatorio) Implements IECF.FecharRelatorio
        mDriver.FecharRelatorio(tipoRelatorio)
    End Sub

    Public Sub FecharPorta() Implements IECF.FecharPorta
        mDriver.FecharPorta()
    End Sub

    Public Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial, Optional tipoFonteECF As FonteECF.TipoFonte = FonteECF.TipoFonte.Padrao) Implements IECF.ImprimirLinhaRelatorio
        mDriver.ImprimirLinhaRelatorio(texto, parteTexto, tipoDoc, tipoFonteECF)
    End Sub

    Public Sub ImprimirRecebimentoNaoFiscal(totalizador As String, valor As Decimal, forma As String, textoLivre As String) Implements IECF.ImprimirRecebimentoNaoFiscal
        mDriver.ImprimirRecebimentoNaoFiscal(totalizador, valor, forma, textoLivre)
    End Sub

    Public Sub IniciarFechamento(desconto As Decimal, acrescimo As Decimal, Optional itensDescontoAcrescimo As List(Of Global.Mireria.DataManager.Modelo.PedidoItem) = Nothing) Implements IECF.IniciarFechamento
        mDriver.IniciarFechamento(desconto, acrescimo, itensDescontoAcrescimo)
    End Sub

    Public Sub TerminarFechamento(msg As ArrayList, Optional cliente As Global.Mireria.DataManager.Modelo.Cliente = Nothing) Implements IECF.TerminarFechamento
        mDriver.TerminarFechamento(msg, cliente)
    End Sub

    Public Sub VenderItem(ByRef mercadoria As Global.Mireria.DataManager.Modelo.PedidoItem, quebraDecimal As Boolean) Implements IECF.VenderItem
        mDriver.VenderItem(mercadoria, quebraDecimal)
    End Sub

    Public Sub VerificarEstado() Implements IECF.VerificarEstado
        mDriver.VerificarEstado()
    End Sub

    Public Function VerificarStatusFiscal() As SituacaoFiscal Implements IECF.VerificarStatusFiscal
        Return mDriver.VerificarStatusFiscal()
    End Function

    Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements IECF.VerificarStatusCupomFiscalAberto
        Return mDriver.VerificarStatusCupomFiscalAberto()
    End Function

    Public Sub EfetuarDescontoAcrescimoItem(item As String, ad As ItemTipoOperacao, vp As ItemFormaOperacao, valor As Decimal) Implements IECF.EfetuarDescontoAcrescimoItem
        mDriver.EfetuarDescontoAcrescimoItem(item, ad, vp, valor)
    End Sub

    Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements IECF.CadastrarAliquota
        mDriver.CadastrarAliquota(icmsIss, valor)
    End Sub
#End Region

#Region "IECF_INFORMACOES"
    Public ReadOnly Property CCF As String Implements IECF_INFORMACOES.CCF
        Get
            Return Info.CCF
        End Get
    End Property

    Public ReadOnly Property CDC As String Implements IECF_INFORMACOES.CDC
        Get
            Return Info.CDC
        End Get
    End Property

    Public ReadOnly Property CRO As String Implements IECF_INFORMACOES.CRO
        Get
            Return Info.CRO
        End Get
    End Property

    Public ReadOnly Property CRZ As String Implements IECF_INFORMACOES.CRZ
        Get
            Return Info.CRZ
        End Get
    End Property

    Public ReadOnly Property CNPJUsuario As String Implements IECF_INFORMACOES.CNPJUsuario
        Get
            Return Info.CNPJUsuario
        End Get
    End Property

    Public ReadOnly Property DataInstalacaoSB As Date Implements IECF_INFORMACOES.DataInstalacaoSB
        Get
            Return Info.DataInstalacaoSB
        End Get
    End Property

    Public ReadOnly Property DadosReducaoZ As ReducaoZ Implements IECF_INFORMACOES.DadosReducaoZ
        Get
            Return Info.DadosReducaoZ
        End Get
    End Property

    Public ReadOnly Property DataEmissaoZ As Date Implements IECF_INFORMACOES.DataEmissaoZ
        Get
            Return Info.DataEmissaoZ
        End Get
    End Property

    Public ReadOnly Property DataEmissaoRodape As Date Implements IECF_INFORMACOES.DataEmissaoRodape
        Get
            Return Info.DataEmissaoRodape
        End Get
    End Property

    Public ReadOnly Property DataHoraAtual As Date Implements IECF_INFORMACOES.DataHoraAtual
        Get
            Return Info.DataHoraAtual
        End Get
    End Property

    Public ReadOnly Property DataMovimento As Date Implements IECF_INFORMACOES.DataMovimento
        Get
            Return Info.DataMovimento
        End Get
    End Property

    Public ReadOnly Property DataMovimentoRZ As Date Implements IECF_INFORMACOES.DataMovimentoRZ
        Get
            Return Info.DataMovimentoRZ
        End Get
    End Property

    Public ReadOnly Property GNF As String Implements IECF_INFORMACOES.GNF
        Get
            Return Info.GNF
        End Get
    End Property

    Public ReadOnly Property GRG As String Implements IECF_INFORMACOES.GRG
        Get
            Return Info.GRG
        End Get
    End Property

    Public ReadOnly Property GrandeTotal As Decimal Implements IECF_INFORMACOES.GrandeTotal
        Get
            Return Info.GrandeTotal
        End Get
    End Property

    Public ReadOnly Property IAT As Char Implements IECF_INFORMACOES.IAT
        Get
            Return Info.IAT
        End Get
    End Property

    Public ReadOnly Property InscricaoEstadualUsuario As String Implements IECF_INFORMACOES.InscricaoEstadualUsuario
        Get
            Return Info.InscricaoEstadualUsuario
        End Get
    End Property

    Public ReadOnly Property InscricaoMunicipal As String Implements IECF_INFORMACOES.InscricaoMunicipal
        Get
            Return Info.InscricaoMunicipal
        End Get
    End Property

    Public ReadOnly Property HoraEmissaoRodape As Date Implements IECF_INFORMACOES.HoraEmissaoRodape
        Get
            Return Info.HoraEmissaoRodape
        End Get
    End Property

    Public ReadOnly Property HoraInstalacaoSB As Date Implements IECF_INFORMACOES.HoraInstalacaoSB
        Get
            Return Info.HoraInstalacaoSB
        End Get
    End Property

    Public ReadOnly Property HoraEmissaoZ As Date Implements IECF_INFORMACOES.HoraEmissaoZ
        Get
            Return Info.HoraEmissaoZ
        End Get
    End Property

    Public ReadOnly Property MFAdicional As String Implements IECF_INFORMACOES.MFAdicional
        Get
            Return Info.MFAdicional
        End Get
    End Property

    Public ReadOnly Property MarcaECF As String Implements IECF_INFORMACOES.MarcaECF
        Get
            Return Info.MarcaECF
        End Get
    End Property

    Public ReadOnly Property ModeloECF As String Implements IECF_INFORMACOES.ModeloECF
        Get
            Return Info.ModeloECF
        End Get
    End Property

    Public ReadOnly Property NumeroFabricacao As String Implements IECF_INFORMACOES.NumeroFabricacao
        Get
            Return Info.NumeroFabricacao
        End Get
    End Property

    Public ReadOnly Property NumeroSequencial As Integer Implements IECF_INFORMACOES.NumeroSequencial
        Get
            Return Info.NumeroSequencial
        End Get
    End Property

    Public ReadOnly Property NumeroUsuario As Integer Implements IECF_INFORMACOES.NumeroUsuario
        Get
            Return Info.NumeroUsuario
        End Get
    End Property

    Public ReadOnly Property NumeroCupom As String Implements IECF_INFORMACOES.NumeroCupom
        Get
            Return Info.NumeroCupom
        End Get
    End Property

    Public ReadOnly Property NumeroCupomFiscal As String Implements IECF_INFORMACOES.NumeroCupomFiscal
        Get
            Return Info.NumeroCupomFiscal
        End Get
    End Property

    Public ReadOnly Property NumeroCupomReducao As String Implements IECF_INFORMACOES.NumeroCupomReducao
        Get
            Return Info.NumeroCupomReducao
        End Get
    End Property

    Public ReadOnly Property SubTotalCupomFiscal As Decimal Implements IECF_INFORMACOES.SubTotalCupomFiscal
        Get
            Return Info.SubTotalCupomFiscal
        End Get
    End Property

    Public ReadOnly Property TipoECF As String Implements IECF_INFORMACOES.TipoECF
        Get
            Return Info.TipoECF
        End Get
    End Property

    Public ReadOnly Property VendaBrutaDiariaAnterior As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAnterior
        Get
            Return Info.VendaBrutaDiariaAnterior
        End Get
    End Property

    Public ReadOnly Property VendaBrutaDiariaAtual As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAtual
        Get
            Return Info.VendaBrutaDiariaAtual
        End Get
    End Property

    Public ReadOnly Property VersaoSB As String Implements IECF_INFORMACOES.VersaoSB
        Get
            Return Info.VersaoSB
        End Get
    End Property
#End Region

End Class
End Namespace

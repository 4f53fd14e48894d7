Namespace Fiscal.CoreModelos.BematechFI
''' <summary>
''' Declarations of the Bematech fiscal printer library (BemaFI32.dll) that the BematechFI driver
''' calls. Buffers the library fills are passed ByRef, preset by the caller to their length, and go
''' to the library as a StringBuilder (Mono does not marshal VB's ByRef strings).
''' Each function answers 1 on success, 0 when the printer does not answer, and a negative code
''' for a refused call; ST1, ST2 and ST3 of the last command come from Bematech_FI_RetornoImpressoraMFD.
''' </summary>
Public Class BematechFuncoes

    Public Declare Ansi Function Bematech_FI_AbreComprovanteNaoFiscalVinculadoMFD Lib "BemaFI32.dll" (ByVal formaPagamento As String, ByVal valor As String, ByVal numeroCupom As String, ByVal cpf As String, ByVal nome As String, ByVal endereco As String) As Integer
    Public Declare Ansi Function Bematech_FI_AbreCupom Lib "BemaFI32.dll" (ByVal cpfCnpj As String) As Integer
    Public Declare Ansi Function Bematech_FI_AbreCupomMFD Lib "BemaFI32.dll" (ByVal cpfCnpj As String, ByVal nome As String, ByVal endereco As String) As Integer
    Public Declare Ansi Function Bematech_FI_AbreRecebimentoNaoFiscalMFD Lib "BemaFI32.dll" (ByVal cpf As String, ByVal nome As String, ByVal endereco As String) As Integer
    Public Declare Ansi Function Bematech_FI_AbreRelatorioGerencialMFD Lib "BemaFI32.dll" (ByVal indice As String) As Integer
    Public Declare Ansi Function Bematech_FI_AcionaGaveta Lib "BemaFI32.dll" () As Integer
    Public Declare Ansi Function Bematech_FI_AcionaGuilhotinaMFD Lib "BemaFI32.dll" (ByVal modo As Integer) As Integer
    Public Declare Ansi Function Bematech_FI_AcrescimoDescontoItemMFD Lib "BemaFI32.dll" (ByVal item As String, ByVal acrescimoDesconto As String, ByVal tipo As String, ByVal valor As String) As Integer
    Public Declare Ansi Function Bematech_FI_ArquivoMFD Lib "BemaFI32.dll" (ByVal arquivoOrigem As String, ByVal dadoInicial As String, ByVal dadoFinal As String, ByVal tipoDownload As String, ByVal usuario As String, ByVal tipoGeracao As Integer, ByVal chavePublica As String, ByVal chavePrivada As String, ByVal unicoArquivo As Integer) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_CGC_IE", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_CGC_IE_(ByVal cgc As System.Text.StringBuilder, ByVal ie As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_CGC_IE(ByRef cgc As String, ByRef ie As String) As Integer
        Dim cgc_ As New System.Text.StringBuilder(cgc, Math.Max(Len(cgc), 1))
        Dim ie_ As New System.Text.StringBuilder(ie, Math.Max(Len(ie), 1))
        Bematech_FI_CGC_IE = Bematech_FI_CGC_IE_(cgc_, ie_)
        cgc = cgc_.ToString()
        ie = ie_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_CNPJMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_CNPJMFD_(ByVal cnpj As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_CNPJMFD(ByRef cnpj As String) As Integer
        Dim cnpj_ As New System.Text.StringBuilder(cnpj, Math.Max(Len(cnpj), 1))
        Bematech_FI_CNPJMFD = Bematech_FI_CNPJMFD_(cnpj_)
        cnpj = cnpj_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_CancelaItemGenerico Lib "BemaFI32.dll" (ByVal numeroItem As String) As Integer
    Public Declare Ansi Function Bematech_FI_CancelaRecebimentoNaoFiscalMFD Lib "BemaFI32.dll" (ByVal cpf As String, ByVal nome As String, ByVal endereco As String) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_ContadorComprovantesCreditoMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_ContadorComprovantesCreditoMFD_(ByVal contador As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_ContadorComprovantesCreditoMFD(ByRef contador As String) As Integer
        Dim contador_ As New System.Text.StringBuilder(contador, Math.Max(Len(contador), 1))
        Bematech_FI_ContadorComprovantesCreditoMFD = Bematech_FI_ContadorComprovantesCreditoMFD_(contador_)
        contador = contador_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_ContadorCupomFiscalMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_ContadorCupomFiscalMFD_(ByVal contador As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_ContadorCupomFiscalMFD(ByRef contador As String) As Integer
        Dim contador_ As New System.Text.StringBuilder(contador, Math.Max(Len(contador), 1))
        Bematech_FI_ContadorCupomFiscalMFD = Bematech_FI_ContadorCupomFiscalMFD_(contador_)
        contador = contador_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_ContadorRelatoriosGerenciaisMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_ContadorRelatoriosGerenciaisMFD_(ByVal contador As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_ContadorRelatoriosGerenciaisMFD(ByRef contador As String) As Integer
        Dim contador_ As New System.Text.StringBuilder(contador, Math.Max(Len(contador), 1))
        Bematech_FI_ContadorRelatoriosGerenciaisMFD = Bematech_FI_ContadorRelatoriosGerenciaisMFD_(contador_)
        contador = contador_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DadosUltimaReducao", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DadosUltimaReducao_(ByVal dados As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DadosUltimaReducao(ByRef dados As String) As Integer
        Dim dados_ As New System.Text.StringBuilder(dados, Math.Max(Len(dados), 1))
        Bematech_FI_DadosUltimaReducao = Bematech_FI_DadosUltimaReducao_(dados_)
        dados = dados_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DadosUltimaReducaoMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DadosUltimaReducaoMFD_(ByVal dados As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DadosUltimaReducaoMFD(ByRef dados As String) As Integer
        Dim dados_ As New System.Text.StringBuilder(dados, Math.Max(Len(dados), 1))
        Bematech_FI_DadosUltimaReducaoMFD = Bematech_FI_DadosUltimaReducaoMFD_(dados_)
        dados = dados_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional_(ByVal dataHoraUsuario As System.Text.StringBuilder, ByVal dataHoraSWBasico As System.Text.StringBuilder, ByVal mfAdicional As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional(ByRef dataHoraUsuario As String, ByRef dataHoraSWBasico As String, ByRef mfAdicional As String) As Integer
        Dim dataHoraUsuario_ As New System.Text.StringBuilder(dataHoraUsuario, Math.Max(Len(dataHoraUsuario), 1))
        Dim dataHoraSWBasico_ As New System.Text.StringBuilder(dataHoraSWBasico, Math.Max(Len(dataHoraSWBasico), 1))
        Dim mfAdicional_ As New System.Text.StringBuilder(mfAdicional, Math.Max(Len(mfAdicional), 1))
        Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional = Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional_(dataHoraUsuario_, dataHoraSWBasico_, mfAdicional_)
        dataHoraUsuario = dataHoraUsuario_.ToString()
        dataHoraSWBasico = dataHoraSWBasico_.ToString()
        mfAdicional = mfAdicional_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DataHoraImpressora", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DataHoraImpressora_(ByVal data As System.Text.StringBuilder, ByVal hora As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DataHoraImpressora(ByRef data As String, ByRef hora As String) As Integer
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        Dim hora_ As New System.Text.StringBuilder(hora, Math.Max(Len(hora), 1))
        Bematech_FI_DataHoraImpressora = Bematech_FI_DataHoraImpressora_(data_, hora_)
        data = data_.ToString()
        hora = hora_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DataHoraReducao", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DataHoraReducao_(ByVal data As System.Text.StringBuilder, ByVal hora As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DataHoraReducao(ByRef data As String, ByRef hora As String) As Integer
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        Dim hora_ As New System.Text.StringBuilder(hora, Math.Max(Len(hora), 1))
        Bematech_FI_DataHoraReducao = Bematech_FI_DataHoraReducao_(data_, hora_)
        data = data_.ToString()
        hora = hora_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DataHoraUltimoDocumentoMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DataHoraUltimoDocumentoMFD_(ByVal dataHora As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DataHoraUltimoDocumentoMFD(ByRef dataHora As String) As Integer
        Dim dataHora_ As New System.Text.StringBuilder(dataHora, Math.Max(Len(dataHora), 1))
        Bematech_FI_DataHoraUltimoDocumentoMFD = Bematech_FI_DataHoraUltimoDocumentoMFD_(dataHora_)
        dataHora = dataHora_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DataMovimento", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DataMovimento_(ByVal data As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DataMovimento(ByRef data As String) As Integer
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        Bematech_FI_DataMovimento = Bematech_FI_DataMovimento_(data_)
        data = data_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_DataMovimentoUltimaReducaoMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_DataMovimentoUltimaReducaoMFD_(ByVal data As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_DataMovimentoUltimaReducaoMFD(ByRef data As String) As Integer
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        Bematech_FI_DataMovimentoUltimaReducaoMFD = Bematech_FI_DataMovimentoUltimaReducaoMFD_(data_)
        data = data_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_DownloadMFD Lib "BemaFI32.dll" (ByVal arquivo As String, ByVal tipoDownload As String, ByVal dadoInicial As String, ByVal dadoFinal As String, ByVal usuario As String) As Integer
    Public Declare Ansi Function Bematech_FI_EfetuaFormaPagamento Lib "BemaFI32.dll" (ByVal forma As String, ByVal valor As String) As Integer
    Public Declare Ansi Function Bematech_FI_EfetuaRecebimentoNaoFiscalMFD Lib "BemaFI32.dll" (ByVal indiceTotalizador As String, ByVal valor As String) As Integer
    Public Declare Ansi Function Bematech_FI_EspelhoMFD Lib "BemaFI32.dll" (ByVal arquivo As String, ByVal dadoInicial As String, ByVal dadoFinal As String, ByVal tipoDownload As String, ByVal usuario As String, ByVal chavePublica As String, ByVal chavePrivada As String) As Integer
    Public Declare Ansi Function Bematech_FI_FechaComprovanteNaoFiscalVinculado Lib "BemaFI32.dll" () As Integer
    Public Declare Ansi Function Bematech_FI_FechaRecebimentoNaoFiscalMFD Lib "BemaFI32.dll" (ByVal mensagem As String) As Integer
    Public Declare Ansi Function Bematech_FI_FechaRelatorioGerencial Lib "BemaFI32.dll" () As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_GrandeTotal", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_GrandeTotal_(ByVal grandeTotal As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_GrandeTotal(ByRef grandeTotal As String) As Integer
        Dim grandeTotal_ As New System.Text.StringBuilder(grandeTotal, Math.Max(Len(grandeTotal), 1))
        Bematech_FI_GrandeTotal = Bematech_FI_GrandeTotal_(grandeTotal_)
        grandeTotal = grandeTotal_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_HabilitaDesabilitaRetornoEstendidoMFD Lib "BemaFI32.dll" (ByVal flag As String) As Integer
    Public Declare Ansi Function Bematech_FI_IniciaFechamentoCupomMFD Lib "BemaFI32.dll" (ByVal acrescimoDesconto As String, ByVal tipo As String, ByVal valorAcrescimo As String, ByVal valorDesconto As String) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_InicioFimGTsMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_InicioFimGTsMFD_(ByVal gtInicial As System.Text.StringBuilder, ByVal gtFinal As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_InicioFimGTsMFD(ByRef gtInicial As String, ByRef gtFinal As String) As Integer
        Dim gtInicial_ As New System.Text.StringBuilder(gtInicial, Math.Max(Len(gtInicial), 1))
        Dim gtFinal_ As New System.Text.StringBuilder(gtFinal, Math.Max(Len(gtFinal), 1))
        Bematech_FI_InicioFimGTsMFD = Bematech_FI_InicioFimGTsMFD_(gtInicial_, gtFinal_)
        gtInicial = gtInicial_.ToString()
        gtFinal = gtFinal_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_LeituraMemoriaFiscalDataMFD Lib "BemaFI32.dll" (ByVal dataInicial As String, ByVal dataFinal As String, ByVal tipo As String) As Integer
    Public Declare Ansi Function Bematech_FI_LeituraMemoriaFiscalReducaoMFD Lib "BemaFI32.dll" (ByVal reducaoInicial As String, ByVal reducaoFinal As String, ByVal tipo As String) As Integer
    Public Declare Ansi Function Bematech_FI_LeituraMemoriaFiscalSerialDataMFD Lib "BemaFI32.dll" (ByVal dataInicial As String, ByVal dataFinal As String, ByVal tipo As String) As Integer
    Public Declare Ansi Function Bematech_FI_LeituraMemoriaFiscalSerialReducaoMFD Lib "BemaFI32.dll" (ByVal reducaoInicial As String, ByVal reducaoFinal As String, ByVal tipo As String) As Integer
    Public Declare Ansi Function Bematech_FI_LeituraXSerial Lib "BemaFI32.dll" () As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_MarcaModeloTipoImpressoraMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_MarcaModeloTipoImpressoraMFD_(ByVal marca As System.Text.StringBuilder, ByVal modelo As System.Text.StringBuilder, ByVal tipo As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_MarcaModeloTipoImpressoraMFD(ByRef marca As String, ByRef modelo As String, ByRef tipo As String) As Integer
        Dim marca_ As New System.Text.StringBuilder(marca, Math.Max(Len(marca), 1))
        Dim modelo_ As New System.Text.StringBuilder(modelo, Math.Max(Len(modelo), 1))
        Dim tipo_ As New System.Text.StringBuilder(tipo, Math.Max(Len(tipo), 1))
        Bematech_FI_MarcaModeloTipoImpressoraMFD = Bematech_FI_MarcaModeloTipoImpressoraMFD_(marca_, modelo_, tipo_)
        marca = marca_.ToString()
        modelo = modelo_.ToString()
        tipo = tipo_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_NumeroCaixa", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_NumeroCaixa_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_NumeroCaixa(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        Bematech_FI_NumeroCaixa = Bematech_FI_NumeroCaixa_(numero_)
        numero = numero_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_NumeroCupom", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_NumeroCupom_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_NumeroCupom(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        Bematech_FI_NumeroCupom = Bematech_FI_NumeroCupom_(numero_)
        numero = numero_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_NumeroOperacoesNaoFiscais", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_NumeroOperacoesNaoFiscais_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_NumeroOperacoesNaoFiscais(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        Bematech_FI_NumeroOperacoesNaoFiscais = Bematech_FI_NumeroOperacoesNaoFiscais_(numero_)
        numero = numero_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_NumeroReducoes", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_NumeroReducoes_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_NumeroReducoes(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        Bematech_FI_NumeroReducoes = Bematech_FI_NumeroReducoes_(numero_)
        numero = numero_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_NumeroSerieMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_NumeroSerieMFD_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_NumeroSerieMFD(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        Bematech_FI_NumeroSerieMFD = Bematech_FI_NumeroSerieMFD_(numero_)
        numero = numero_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_NumeroSubstituicoesProprietario", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_NumeroSubstituicoesProprietario_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_NumeroSubstituicoesProprietario(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        Bematech_FI_NumeroSubstituicoesProprietario = Bematech_FI_NumeroSubstituicoesProprietario_(numero_)
        numero = numero_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_ProgramaAliquota Lib "BemaFI32.dll" (ByVal aliquota As String, ByVal vinculo As Integer) As Integer
    Public Declare Ansi Function Bematech_FI_ReducaoZ Lib "BemaFI32.dll" (ByVal data As String, ByVal hora As String) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_ReducoesRestantesMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_ReducoesRestantesMFD_(ByVal reducoes As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_ReducoesRestantesMFD(ByRef reducoes As String) As Integer
        Dim reducoes_ As New System.Text.StringBuilder(reducoes, Math.Max(Len(reducoes), 1))
        Bematech_FI_ReducoesRestantesMFD = Bematech_FI_ReducoesRestantesMFD_(reducoes_)
        reducoes = reducoes_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_RelatorioSintegraMFD Lib "BemaFI32.dll" (ByVal relatorios As Integer, ByVal arquivo As String, ByVal mes As String, ByVal ano As String, ByVal razaoSocial As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String, ByVal bairro As String, ByVal cidade As String, ByVal cep As String, ByVal telefone As String, ByVal fax As String, ByVal contato As String) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_RetornoAliquotas", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_RetornoAliquotas_(ByVal aliquotas As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_RetornoAliquotas(ByRef aliquotas As String) As Integer
        Dim aliquotas_ As New System.Text.StringBuilder(aliquotas, Math.Max(Len(aliquotas), 1))
        Bematech_FI_RetornoAliquotas = Bematech_FI_RetornoAliquotas_(aliquotas_)
        aliquotas = aliquotas_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_RetornoImpressoraMFD Lib "BemaFI32.dll" (ByRef ack As Integer, ByRef st1 As Integer, ByRef st2 As Integer, ByRef st3 As Integer) As Integer
    Public Declare Ansi Function Bematech_FI_Sangria Lib "BemaFI32.dll" (ByVal valor As String) As Integer
    Public Declare Ansi Function Bematech_FI_StatusEstendidoMFD Lib "BemaFI32.dll" (ByRef status As Integer) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_SubTotal", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_SubTotal_(ByVal subTotal As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_SubTotal(ByRef subTotal As String) As Integer
        Dim subTotal_ As New System.Text.StringBuilder(subTotal, Math.Max(Len(subTotal), 1))
        Bematech_FI_SubTotal = Bematech_FI_SubTotal_(subTotal_)
        subTotal = subTotal_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_SubTotalizaRecebimentoMFD Lib "BemaFI32.dll" () As Integer
    Public Declare Ansi Function Bematech_FI_Suprimento Lib "BemaFI32.dll" (ByVal valor As String, ByVal forma As String) As Integer
    Public Declare Ansi Function Bematech_FI_TerminaFechamentoCupom Lib "BemaFI32.dll" (ByVal mensagem As String) As Integer
    Public Declare Ansi Function Bematech_FI_TotalizaRecebimentoMFD Lib "BemaFI32.dll" () As Integer
    Public Declare Ansi Function Bematech_FI_UsaRelatorioGerencialMFD Lib "BemaFI32.dll" (ByVal texto As String) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_VendaBruta", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_VendaBruta_(ByVal vendaBruta As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_VendaBruta(ByRef vendaBruta As String) As Integer
        Dim vendaBruta_ As New System.Text.StringBuilder(vendaBruta, Math.Max(Len(vendaBruta), 1))
        Bematech_FI_VendaBruta = Bematech_FI_VendaBruta_(vendaBruta_)
        vendaBruta = vendaBruta_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_VendeItemDepartamento Lib "BemaFI32.dll" (ByVal codigo As String, ByVal descricao As String, ByVal aliquota As String, ByVal valorUnitario As String, ByVal quantidade As String, ByVal acrescimo As String, ByVal desconto As String, ByVal indiceDepartamento As String, ByVal unidade As String) As Integer
    Public Declare Ansi Function Bematech_FI_VerificaEstadoImpressoraMFD Lib "BemaFI32.dll" (ByRef ack As Integer, ByRef st1 As Integer, ByRef st2 As Integer, ByRef st3 As Integer) As Integer
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_VerificaRelatorioGerencialMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_VerificaRelatorioGerencialMFD_(ByVal relatorios As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_VerificaRelatorioGerencialMFD(ByRef relatorios As String) As Integer
        Dim relatorios_ As New System.Text.StringBuilder(relatorios, Math.Max(Len(relatorios), 1))
        Bematech_FI_VerificaRelatorioGerencialMFD = Bematech_FI_VerificaRelatorioGerencialMFD_(relatorios_)
        relatorios = relatorios_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_VerificaTotalizadoresParciaisMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_VerificaTotalizadoresParciaisMFD_(ByVal totalizadores As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_VerificaTotalizadoresParciaisMFD(ByRef totalizadores As String) As Integer
        Dim totalizadores_ As New System.Text.StringBuilder(totalizadores, Math.Max(Len(totalizadores), 1))
        Bematech_FI_VerificaTotalizadoresParciaisMFD = Bematech_FI_VerificaTotalizadoresParciaisMFD_(totalizadores_)
        totalizadores = totalizadores_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_VerificaZPendente", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_VerificaZPendente_(ByVal pendente As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_VerificaZPendente(ByRef pendente As String) As Integer
        Dim pendente_ As New System.Text.StringBuilder(pendente, Math.Max(Len(pendente), 1))
        Bematech_FI_VerificaZPendente = Bematech_FI_VerificaZPendente_(pendente_)
        pendente = pendente_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("BemaFI32.dll", EntryPoint:="Bematech_FI_VersaoFirmwareMFD", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Shared Function Bematech_FI_VersaoFirmwareMFD_(ByVal versao As System.Text.StringBuilder) As Integer
    End Function
    Public Shared Function Bematech_FI_VersaoFirmwareMFD(ByRef versao As String) As Integer
        Dim versao_ As New System.Text.StringBuilder(versao, Math.Max(Len(versao), 1))
        Bematech_FI_VersaoFirmwareMFD = Bematech_FI_VersaoFirmwareMFD_(versao_)
        versao = versao_.ToString()
    End Function
    Public Declare Ansi Function Bematech_FI_CancelaCupom Lib "BemaFI32.dll" () As Integer
    Public Declare Ansi Function Bematech_FI_CancelaItemAnterior Lib "BemaFI32.dll" () As Integer
    Public Declare Ansi Function Bematech_FI_LeituraX Lib "BemaFI32.dll" () As Integer

End Class
End Namespace

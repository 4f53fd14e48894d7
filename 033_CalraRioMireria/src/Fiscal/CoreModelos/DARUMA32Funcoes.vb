''' <summary>
''' The rest of the Daruma fiscal printer library's declarations (Daruma32.dll) that DarumaFS600Class
''' calls: 1 is success, 0 no communication, -27 a status other than ACK 6 / ST1 0 / ST2 0
''' (Daruma_FI_RetornaErroExtendido tells which). Buffers the library fills are passed ByRef and go to
''' the library as a StringBuilder (Mono does not marshal VB's ByRef strings).
''' </summary>
Partial Module DARUMA32

    ''' <summary>Buffer of the last information asked of the printer (truncation, subtotal).</summary>
    Friend Str_Informacao As String

    Public Declare Ansi Function Daruma_FIMFD_AbreRelatorioGerencial Lib "Daruma32.dll" (ByVal nome As String) As Integer
    Public Declare Ansi Function Daruma_FIMFD_DownloadDaMFD Lib "Daruma32.dll" (ByVal inicio As String, ByVal fim As String) As Integer
    Public Declare Ansi Function Daruma_FIMFD_GerarAtoCotepePafCOO Lib "Daruma32.dll" (ByVal cooInicial As String, ByVal cooFinal As String) As Integer
    Public Declare Ansi Function Daruma_FIMFD_GerarAtoCotepePafData Lib "Daruma32.dll" (ByVal dataInicial As String, ByVal dataFinal As String) As Integer
    Public Declare Ansi Function Daruma_FIMFD_ProgramaRelatoriosGerenciais Lib "Daruma32.dll" (ByVal nome As String) As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FIMFD_RetornaInformacao", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FIMFD_RetornaInformacao_(ByVal indice As String, ByVal retorno As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FIMFD_RetornaInformacao(ByVal indice As String, ByRef retorno As String) As Integer
        Dim retorno_ As New System.Text.StringBuilder(retorno, Math.Max(Len(retorno), 1))
        Daruma_FIMFD_RetornaInformacao = Daruma_FIMFD_RetornaInformacao_(indice, retorno_)
        retorno = retorno_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_AbreComprovanteNaoFiscalVinculado Lib "Daruma32.dll" (ByVal forma As String, ByVal valor As String, ByVal numeroCupom As String) As Integer
    Public Declare Ansi Function Daruma_FI_AbreCupom Lib "Daruma32.dll" (ByVal cpfCnpj As String) As Integer
    Public Declare Ansi Function Daruma_FI_AbrePortaSerial Lib "Daruma32.dll" () As Integer
    Public Declare Ansi Function Daruma_FI_AbreRecebimentoNaoFiscal Lib "Daruma32.dll" (ByVal totalizador As String, ByVal acrescimoDesconto As String, ByVal tipo As String, ByVal valorAcrescimoDesconto As String, ByVal valor As String, ByVal textoLivre As String) As Integer
    Public Declare Ansi Function Daruma_FI_AbreRelatorioGerencial Lib "Daruma32.dll" () As Integer
    Public Declare Ansi Function Daruma_FI_AcionaGaveta Lib "Daruma32.dll" () As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_CGC_IE", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_CGC_IE_(ByVal cgc As System.Text.StringBuilder, ByVal ie As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_CGC_IE(ByRef cgc As String, ByRef ie As String) As Integer
        Dim cgc_ As New System.Text.StringBuilder(cgc, Math.Max(Len(cgc), 1))
        Dim ie_ As New System.Text.StringBuilder(ie, Math.Max(Len(ie), 1))
        Daruma_FI_CGC_IE = Daruma_FI_CGC_IE_(cgc_, ie_)
        cgc = cgc_.ToString()
        ie = ie_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_CancelaCupom Lib "Daruma32.dll" () As Integer
    Public Declare Ansi Function Daruma_FI_CancelaItemAnterior Lib "Daruma32.dll" () As Integer
    Public Declare Ansi Function Daruma_FI_CancelaItemGenerico Lib "Daruma32.dll" (ByVal numeroItem As String) As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_DataHoraImpressora", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_DataHoraImpressora_(ByVal data As System.Text.StringBuilder, ByVal hora As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_DataHoraImpressora(ByRef data As String, ByRef hora As String) As Integer
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        Dim hora_ As New System.Text.StringBuilder(hora, Math.Max(Len(hora), 1))
        Daruma_FI_DataHoraImpressora = Daruma_FI_DataHoraImpressora_(data_, hora_)
        data = data_.ToString()
        hora = hora_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_DataHoraReducao", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_DataHoraReducao_(ByVal data As System.Text.StringBuilder, ByVal hora As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_DataHoraReducao(ByRef data As String, ByRef hora As String) As Integer
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        Dim hora_ As New System.Text.StringBuilder(hora, Math.Max(Len(hora), 1))
        Daruma_FI_DataHoraReducao = Daruma_FI_DataHoraReducao_(data_, hora_)
        data = data_.ToString()
        hora = hora_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_DataMovimento", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_DataMovimento_(ByVal data As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_DataMovimento(ByRef data As String) As Integer
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        Daruma_FI_DataMovimento = Daruma_FI_DataMovimento_(data_)
        data = data_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_EfetuaFormaPagamento Lib "Daruma32.dll" (ByVal forma As String, ByVal valor As String) As Integer
    Public Declare Ansi Function Daruma_FI_EfetuaFormaPagamentoNaoFiscal Lib "Daruma32.dll" (ByVal forma As String, ByVal valor As String, ByVal texto As String) As Integer
    Public Declare Ansi Function Daruma_FI_EnviarTextoCNF Lib "Daruma32.dll" (ByVal texto As String) As Integer
    Public Declare Ansi Function Daruma_FI_FechaPortaSerial Lib "Daruma32.dll" () As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_GrandeTotal", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_GrandeTotal_(ByVal grandeTotal As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_GrandeTotal(ByRef grandeTotal As String) As Integer
        Dim grandeTotal_ As New System.Text.StringBuilder(grandeTotal, Math.Max(Len(grandeTotal), 1))
        Daruma_FI_GrandeTotal = Daruma_FI_GrandeTotal_(grandeTotal_)
        grandeTotal = grandeTotal_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_IdentificaConsumidor Lib "Daruma32.dll" (ByVal nome As String, ByVal endereco As String, ByVal cpfCnpj As String) As Integer
    Public Declare Ansi Function Daruma_FI_IniciaFechamentoCupom Lib "Daruma32.dll" (ByVal acrescimoDesconto As String, ByVal tipo As String, ByVal valor As String) As Integer
    Public Declare Ansi Function Daruma_FI_LeituraMemoriaFiscalData Lib "Daruma32.dll" (ByVal dataInicial As String, ByVal dataFinal As String) As Integer
    Public Declare Ansi Function Daruma_FI_LeituraMemoriaFiscalReducao Lib "Daruma32.dll" (ByVal reducaoInicial As String, ByVal reducaoFinal As String) As Integer
    Public Declare Ansi Function Daruma_FI_LeituraMemoriaFiscalSerialData Lib "Daruma32.dll" (ByVal dataInicial As String, ByVal dataFinal As String) As Integer
    Public Declare Ansi Function Daruma_FI_LeituraMemoriaFiscalSerialReducao Lib "Daruma32.dll" (ByVal reducaoInicial As String, ByVal reducaoFinal As String) As Integer
    Public Declare Ansi Function Daruma_FI_LeituraX Lib "Daruma32.dll" () As Integer
    Public Declare Ansi Function Daruma_FI_LeituraXSerial Lib "Daruma32.dll" () As Integer
    Public Declare Ansi Function Daruma_FI_NomeiaTotalizadorNaoSujeitoIcms Lib "Daruma32.dll" (ByVal indice As Integer, ByVal nome As String) As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_NumeroCupom", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_NumeroCupom_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_NumeroCupom(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        Daruma_FI_NumeroCupom = Daruma_FI_NumeroCupom_(numero_)
        numero = numero_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_ProgramaAliquota Lib "Daruma32.dll" (ByVal aliquota As String, ByVal vinculo As Integer) As Integer
    Public Declare Ansi Function Daruma_FI_ReducaoZ Lib "Daruma32.dll" (ByVal data As String, ByVal hora As String) As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_RetornaCRO", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_RetornaCRO_(ByVal cro As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_RetornaCRO(ByRef cro As String) As Integer
        Dim cro_ As New System.Text.StringBuilder(cro, Math.Max(Len(cro), 1))
        Daruma_FI_RetornaCRO = Daruma_FI_RetornaCRO_(cro_)
        cro = cro_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_RetornaCRZ", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_RetornaCRZ_(ByVal crz As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_RetornaCRZ(ByRef crz As String) As Integer
        Dim crz_ As New System.Text.StringBuilder(crz, Math.Max(Len(crz), 1))
        Daruma_FI_RetornaCRZ = Daruma_FI_RetornaCRZ_(crz_)
        crz = crz_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_RetornoAliquotas", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_RetornoAliquotas_(ByVal aliquotas As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_RetornoAliquotas(ByRef aliquotas As String) As Integer
        Dim aliquotas_ As New System.Text.StringBuilder(aliquotas, Math.Max(Len(aliquotas), 1))
        Daruma_FI_RetornoAliquotas = Daruma_FI_RetornoAliquotas_(aliquotas_)
        aliquotas = aliquotas_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_Sangria Lib "Daruma32.dll" (ByVal valor As String) As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_StatusComprovanteNaoFiscalVinculado", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_StatusComprovanteNaoFiscalVinculado_(ByVal status As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_StatusComprovanteNaoFiscalVinculado(ByRef status As String) As Integer
        Dim status_ As New System.Text.StringBuilder(status, Math.Max(Len(status), 1))
        Daruma_FI_StatusComprovanteNaoFiscalVinculado = Daruma_FI_StatusComprovanteNaoFiscalVinculado_(status_)
        status = status_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_StatusCupomFiscal", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_StatusCupomFiscal_(ByVal status As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_StatusCupomFiscal(ByRef status As String) As Integer
        Dim status_ As New System.Text.StringBuilder(status, Math.Max(Len(status), 1))
        Daruma_FI_StatusCupomFiscal = Daruma_FI_StatusCupomFiscal_(status_)
        status = status_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_StatusRelatorioGerencial", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_StatusRelatorioGerencial_(ByVal status As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_StatusRelatorioGerencial(ByRef status As String) As Integer
        Dim status_ As New System.Text.StringBuilder(status, Math.Max(Len(status), 1))
        Daruma_FI_StatusRelatorioGerencial = Daruma_FI_StatusRelatorioGerencial_(status_)
        status = status_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_SubTotal", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_SubTotal_(ByVal subTotal As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_SubTotal(ByRef subTotal As String) As Integer
        Dim subTotal_ As New System.Text.StringBuilder(subTotal, Math.Max(Len(subTotal), 1))
        Daruma_FI_SubTotal = Daruma_FI_SubTotal_(subTotal_)
        subTotal = subTotal_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_Suprimento Lib "Daruma32.dll" (ByVal valor As String, ByVal forma As String) As Integer
    Public Declare Ansi Function Daruma_FI_TerminaFechamentoCupom Lib "Daruma32.dll" (ByVal mensagem As String) As Integer
    Public Declare Ansi Function Daruma_FI_UsaUnidadeMedida Lib "Daruma32.dll" (ByVal unidade As String) As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_VendaBruta", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_VendaBruta_(ByVal vendaBruta As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_VendaBruta(ByRef vendaBruta As String) As Integer
        Dim vendaBruta_ As New System.Text.StringBuilder(vendaBruta, Math.Max(Len(vendaBruta), 1))
        Daruma_FI_VendaBruta = Daruma_FI_VendaBruta_(vendaBruta_)
        vendaBruta = vendaBruta_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_VendaBrutaAcumulada", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_VendaBrutaAcumulada_(ByVal vendaBruta As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_VendaBrutaAcumulada(ByRef vendaBruta As String) As Integer
        Dim vendaBruta_ As New System.Text.StringBuilder(vendaBruta, Math.Max(Len(vendaBruta), 1))
        Daruma_FI_VendaBrutaAcumulada = Daruma_FI_VendaBrutaAcumulada_(vendaBruta_)
        vendaBruta = vendaBruta_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_VendeItem Lib "Daruma32.dll" (ByVal codigo As String, ByVal descricao As String, ByVal aliquota As String, ByVal tipoQuantidade As String, ByVal quantidade As String, ByVal casasDecimais As String, ByVal valorUnitario As String, ByVal tipoDesconto As String, ByVal desconto As String) As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_VerificaDiaAberto", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_VerificaDiaAberto_(ByVal diaAberto As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_VerificaDiaAberto(ByRef diaAberto As String) As Integer
        Dim diaAberto_ As New System.Text.StringBuilder(diaAberto, Math.Max(Len(diaAberto), 1))
        Daruma_FI_VerificaDiaAberto = Daruma_FI_VerificaDiaAberto_(diaAberto_)
        diaAberto = diaAberto_.ToString()
    End Function
    Public Declare Ansi Function Daruma_FI_VerificaEstadoImpressora Lib "Daruma32.dll" (ByRef ack As Integer, ByRef st1 As Integer, ByRef st2 As Integer) As Integer
    Public Declare Ansi Function Daruma_FI_VerificaImpressoraLigada Lib "Daruma32.dll" () As Integer
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_VerificaTruncamento", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_VerificaTruncamento_(ByVal truncamento As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_VerificaTruncamento(ByRef truncamento As String) As Integer
        Dim truncamento_ As New System.Text.StringBuilder(truncamento, Math.Max(Len(truncamento), 1))
        Daruma_FI_VerificaTruncamento = Daruma_FI_VerificaTruncamento_(truncamento_)
        truncamento = truncamento_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_VerificaZPendente", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_VerificaZPendente_(ByVal zPendente As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_VerificaZPendente(ByRef zPendente As String) As Integer
        Dim zPendente_ As New System.Text.StringBuilder(zPendente, Math.Max(Len(zPendente), 1))
        Daruma_FI_VerificaZPendente = Daruma_FI_VerificaZPendente_(zPendente_)
        zPendente = zPendente_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_VersaoFirmware", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function Daruma_FI_VersaoFirmware_(ByVal versao As System.Text.StringBuilder) As Integer
    End Function
    Public Function Daruma_FI_VersaoFirmware(ByRef versao As String) As Integer
        Dim versao_ As New System.Text.StringBuilder(versao, Math.Max(Len(versao), 1))
        Daruma_FI_VersaoFirmware = Daruma_FI_VersaoFirmware_(versao_)
        versao = versao_.ToString()
    End Function
    Public Declare Ansi Function Daruma_Registry_AbrirDiaFiscal Lib "Daruma32.dll" (ByVal valor As String) As Integer
    Public Declare Ansi Function Daruma_Registry_AlteraRegistry Lib "Daruma32.dll" (ByVal chave As String, ByVal valor As String) As Integer
    Public Declare Ansi Function Daruma_Registry_ZAutomatica Lib "Daruma32.dll" (ByVal valor As String) As Integer
    Public Declare Ansi Function Daruma_TEF_FechaRelatorio Lib "Daruma32.dll" () As Integer

End Module

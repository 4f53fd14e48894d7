' Drives a fiscal printer through the CONVECF.DLL functions declared below. IECF covers commands:
' coupons, items, payments, reports, fiscal readings and file exports. IECF_INFORMACOES covers
' queries: counters, dates, totals and identification. Most members call one DLL function, store
' its integer in the shared retorno field and pass it to ProcessarRetorno, which returns or
' throws. Queries pass space-filled strings for the DLL to write into and cut the reply apart by
' position. Option Compare Text makes every string = and <> in this file case-insensitive,
' including the "VAZIO" checks in VenderItem and the "ISS" test in CadastrarAliquota.
Option Compare Text

#Region " Imports "
Imports CalraRio
Imports CalraRio.Mireria.Modelos
Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Imports System.IO
Imports CalraRio.Mireria.Util.EAD
Imports System.Text
Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports CalraRio.Mireria.Util

#End Region

Namespace Fiscal.Sweda

    ''' <summary>
    ''' Adapter that answers both interfaces with the same DLL session. It keeps no state except the
    ''' last status code, so the caller controls the order of commands: open the port, open a
    ''' document, add to it, close it. The printer enforces that order and reports a violation
    ''' through ProcessarRetorno.
    ''' </summary>
    Public Class SwedaClass
        Implements [Interface].IECF
        Implements [Interface].IECF_INFORMACOES

#Region " Variaveis "
        ''' <summary>
        ''' Status code from the most recent DLL call. Every wrapper overwrites it before checking
        ''' it, so it only means something right after the call that set it. The catch block in
        ''' ImprimirRecebimentoNaoFiscal depends on this: after CancelarCupom it holds the cancel's
        ''' result, not the original failure's.
        ''' </summary>
        Private retorno As Integer
#End Region

#Region " Funções da DLL "

        ''' <summary>
        ''' Every declaration below binds to CONVECF.DLL. Declare passes String arguments as ANSI
        ''' buffers that the DLL may fill, which is why the query members allocate fixed-length
        ''' Space strings first. The integer result of each function is the status code that
        ''' ProcessarRetorno interprets.
        ''' </summary>
        Private Declare Function ECF_AbrePortaSerial Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_FechaPortaSerial Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_AbreCupom Lib "CONVECF.DLL" (ByVal cCPF As String) As Integer
        Private Declare Function ECF_AbreCupomMFD Lib "CONVECF.DLL" (ByVal cCPF As String, ByVal cNome As String, ByVal cEnd As String) As Integer
        Private Declare Function ECF_VendeItem Lib "CONVECF.DLL" (ByVal CodProd As String, ByVal Descr As String, ByVal Aliq As String, ByVal TipQtde As String, ByVal Qtde As String, ByVal CasasDec As Integer, ByVal Preço As String, ByVal TipoDesc As String, ByVal Desc As String) As Integer
        Private Declare Function ECF_AcrescimoDescontoItemMFD Lib "CONVECF.DLL" (ByVal item As String, ByVal AcrescDesc As String, ByVal TipoAcrDesc As String, ByVal Valor As String) As Integer
        Private Declare Function ECF_CancelaItemGenerico Lib "CONVECF.DLL" (ByVal NumItem As String) As Integer
        Private Declare Function ECF_SubTotalizaCupomMFD Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_AcrescimoDescontoSubtotalMFD Lib "CONVECF.DLL" (ByVal AcrescDesc As String, ByVal TipoAcrDesc As String, ByVal Valor As String) As Integer
        ''' <summary>
        ''' Declared to return Object rather than Integer like the rest. A caller would have to
        ''' convert the result before handing it to ProcessarRetorno.
        ''' </summary>
        Private Declare Function ECF_TotalizaCupomMFD Lib "CONVECF.DLL" () As Object
        Private Declare Function ECF_FechaCupom Lib "CONVECF.DLL" (ByVal MeioPag As String, ByVal AcresDesc As String, ByVal TipoAcrDesc As String, ByVal ValAcrDesc As String, ByVal ValorPago As String, ByVal Mens As String) As Integer
        Private Declare Function ECF_CancelaCupom Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_EfetuaFormaPagamento Lib "CONVECF.DLL" (ByVal FormaPagamento As String, ByVal ValorFormaPagamento As String) As Integer
        Private Declare Function ECF_TerminaFechamentoCupom Lib "CONVECF.DLL" (ByVal Mensagem As String) As Integer
        Private Declare Function ECF_IniciaFechamentoCupomMFD Lib "CONVECF.DLL" (ByVal AcrescimoDesconto As String, ByVal TipoAcrescimoDesconto As String, ByVal ValorAcrescimo As String, ByVal ValorDesconto As String) As Integer
        Private Declare Function ECF_CancelaItemAnterior Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_FechaCupomResumido Lib "CONVECF.DLL" (ByVal FormaPagamento As String, ByVal Mensagem As String) As Integer
        Private Declare Function ECF_AumentaDescricaoItem Lib "CONVECF.DLL" (ByVal descricao As String) As Integer
        Private Declare Function ECF_AcionaGaveta Lib "CONVECF.DLL" () As Integer
        ''' <summary>
        ''' Unlike most query functions here, this one and ECF_RetornoImpressoraMFD return their
        ''' data through ByRef Integer arguments instead of a string buffer.
        ''' </summary>
        Private Declare Function ECF_VerificaEstadoGaveta Lib "CONVECF.DLL" (ByRef EstadoGaveta As Integer) As Integer
        Private Declare Function ECF_AbreRelatorioGerencialMFD Lib "CONVECF.DLL" (ByVal Indice As String) As Integer
        Private Declare Function ECF_UsaRelatorioGerencialMFD Lib "CONVECF.DLL" (ByVal Texto As String) As Integer
        Private Declare Function ECF_FechaRelatorioGerencial Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_EnviarTextoCNF Lib "CONVECF.DLL" (ByVal cTexto As String) As Integer
        Private Declare Function ECF_AbreRelatorioGerencial Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_AbreComprovanteNaoFiscalVinculadoMFD Lib "CONVECF.DLL" (ByVal FormaPag As String, ByVal Valor As String, ByVal NumeroCupom As String, ByVal CGC As String, ByVal Nome As String, ByVal Endereco As String) As Integer
        Private Declare Function ECF_UsaComprovanteNaoFiscalVinculadoTEF Lib "CONVECF.DLL" (ByVal Texto As String) As Integer
        Private Declare Function ECF_FechaComprovanteNaoFiscalVinculado Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_SegundaViaNaoFiscalVinculadoMFD Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_ReimpressaoNaoFiscalVinculadoMFD Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_EstornoNaoFiscalVinculadoMFD Lib "CONVECF.DLL" (ByVal CGC As String, ByVal Nome As String, ByVal Endereco As String) As Integer
        Private Declare Function ECF_LeituraX Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_LeituraXSerial Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_AberturaDoDia Lib "CONVECF.DLL" (ByVal Valor As String, ByVal FormaPagamento As String) As Integer
        Private Declare Function ECF_LeituraMemoriaFiscalDataMFD Lib "CONVECF.DLL" (ByVal DataInicial As String, ByVal DataFinal As String, ByVal FlagLeitura As String) As Integer
        Private Declare Function ECF_LeituraMemoriaFiscalReducaoMFD Lib "CONVECF.DLL" (ByVal ReducaoInicial As String, ByVal ReducaoFinal As String, ByVal FlagLeitura As String) As Integer
        Private Declare Function ECF_LeituraMemoriaFiscalSerialDataMFD Lib "CONVECF.DLL" (ByVal DataInicial As String, ByVal DataFinal As String, ByVal FlagLeitura As String) As Integer
        Private Declare Function ECF_LeituraMemoriaFiscalSerialReducaoMFD Lib "CONVECF.DLL" (ByVal ReducaoInicial As String, ByVal ReducaoFinal As String, ByVal FlagLeitura As String) As Integer
        Private Declare Function ECF_DownloadMF Lib "CONVECF.DLL" (ByVal Arquivo As String) As Integer
        Private Declare Function ECF_VerificaDiaAberto Lib "CONVECF.DLL" (ByVal diaa As String) As Integer
        Private Declare Function ECF_VerificaZPendente Lib "CONVECF.DLL" (ByVal zpen As String) As Integer
        ''' <summary>
        ''' ProcessarMensagem uses this to fetch the ACK byte and the three status bytes after a -27
        ''' result. Only the third byte drives the message it chooses.
        ''' </summary>
        Private Declare Function ECF_RetornoImpressoraMFD Lib "CONVECF.DLL" (ByRef ACK As Integer, ByRef ST1 As Integer, ByRef ST2 As Integer, ByRef ST3 As Integer) As Integer
        Private Declare Function ECF_ReducoesRestantesMFD Lib "CONVECF.DLL" (ByVal Reducoes As String) As Integer
        Private Declare Function ECF_NumeroReducoes Lib "CONVECF.DLL" (ByVal NumeroReducoes As String) As Integer
        Private Declare Function ECF_NumeroIntervencoes Lib "CONVECF.DLL" (ByVal NumeroIntervencoes As String) As Integer
        Private Declare Function ECF_CNPJMFD Lib "CONVECF.DLL" (ByVal CNPJ As String) As Integer
        Private Declare Function ECF_InscricaoEstadualMFD Lib "CONVECF.DLL" (ByVal InscricaoEstadual As String) As Integer
        Private Declare Function ECF_NumeroSerieMFD Lib "CONVECF.DLL" (ByVal NumeroSerie As String) As Integer
        Private Declare Function ECF_NumeroCaixa Lib "CONVECF.DLL" (ByVal NumeroCaixa As String) As Integer
        Private Declare Function ECF_VersaoFirmwareMFD Lib "CONVECF.DLL" (ByVal VersaoFirmware As String) As Integer
        Private Declare Function ECF_NumeroLoja Lib "CONVECF.DLL" (ByVal NumeroLoja As String) As Integer
        Private Declare Function ECF_RetornaTipoEcf Lib "CONVECF.DLL" (ByVal tipo As String) As Integer
        Private Declare Function ECF_DataHoraImpressora Lib "CONVECF.DLL" (ByVal Data As String, ByVal Hora As String) As Integer
        Private Declare Function ECF_DataHoraGravacaoUsuarioSWBasicoMFAdicional Lib "CONVECF.DLL" (ByVal datusu As String, ByVal datsof As String, ByVal Ind As String) As Integer
        Private Declare Function ECF_MarcaModeloTipoImpressoraMFD Lib "CONVECF.DLL" (ByVal Marca As String, ByVal Modelo As String, ByVal Tipo As String) As Integer
        Private Declare Function ECF_VerificaTruncamento Lib "CONVECF.DLL" (ByVal Flag As String) As Integer
        Private Declare Function ECF_GrandeTotal Lib "CONVECF.DLL" (ByVal GrandeTotal As String) As Integer
        Private Declare Function ECF_NumeroCupom Lib "CONVECF.DLL" (ByVal NumeroCupom As String) As Integer
        Private Declare Function ECF_ContadorCupomFiscalMFD Lib "CONVECF.DLL" (ByVal CuponsEmitidos As String) As Integer
        Private Declare Function ECF_ContadorComprovantesCreditoMFD Lib "CONVECF.DLL" (ByVal Comprovantes As String) As Integer
        Private Declare Function ECF_ContadorRelatoriosGerenciaisMFD Lib "CONVECF.DLL" (ByVal Relatorios As String) As Integer
        Private Declare Function ECF_NumeroOperacoesNaoFiscais Lib "CONVECF.DLL" (ByVal NumeroOperacoes As String) As Integer
        Private Declare Function ECF_NumeroSubstituicoesProprietario Lib "CONVECF.DLL" (ByVal NumeroSubstituicoes As String) As Integer
        Private Declare Function ECF_DataHoraUltimoDocumentoMFD Lib "CONVECF.DLL" (ByVal cDataHora As String) As Integer
        Private Declare Function ECF_DataMovimento Lib "CONVECF.DLL" (ByVal Data As String) As Integer
        Private Declare Function ECF_StatusCupomFiscal Lib "CONVECF.DLL" (ByVal cupa As String) As Integer
        Private Declare Function ECF_StatusRelatorioGerencial Lib "CONVECF.DLL" (ByVal rela As String) As Integer
        Private Declare Function ECF_StatusComprovanteNaoFiscalVinculado Lib "CONVECF.DLL" (ByVal vinc As String) As Integer
        Private Declare Function ECF_VendaBruta Lib "CONVECF.DLL" (ByVal vbruta As String) As Integer
        Private Declare Function ECF_DownloadMFD Lib "CONVECF.DLL" (ByVal Arquivo As String, ByVal TipoDownload As String, ByVal ParametroInicial As String, ByVal ParametroFinal As String, ByVal UsuarioECF As String) As Integer
        Private Declare Function ECF_ReproduzirMemoriaFiscalMFD Lib "CONVECF.DLL" (ByVal tipo As String, ByVal fxai As String, ByVal fxaf As String, ByVal asc As String, ByVal bin As String) As Integer
        Private Declare Function ECF_DadosUltimaReducaoMFD Lib "CONVECF.DLL" (ByVal DadosReducao As String) As Integer
        Private Declare Function ECF_DataHoraReducao Lib "CONVECF.DLL" (ByVal Data As String, ByVal Hora As String) As Integer
        Private Declare Function ECF_DataMovimentoUltimaReducaoMFD Lib "CONVECF.DLL" (ByVal cData As String) As Integer
        Private Declare Function ECF_DadosReducaoMFD Lib "CONVECF.DLL" (ByVal CRZ As String, ByVal Dados As String) As Integer
        Private Declare Function ECF_RelatorioSintegraMFD Lib "CONVECF.DLL" (ByVal Relatorios As Integer, ByVal Arquivo As String, ByVal Mes As String, ByVal cAno As String, ByVal RazaoSocial As String, ByVal Endereco As String, ByVal Numero As String, ByVal Complemento As String, ByVal Bairro As String, ByVal Cidade As String, ByVal CEP As String, ByVal Telefone As String, ByVal Fax As String, ByVal Contato As String) As Integer
        Private Declare Function ECF_ArquivoSintegra2004MFD Lib "CONVECF.DLL" (ByVal itipo As Integer, ByVal cArquivo As String, ByVal cMes As String, ByVal cAno As String, ByVal cMesf As String, ByVal cAnof As String, ByVal cRazaoSocial As String, ByVal cEndereco As String, ByVal cNumero As String, ByVal cComplemento As String, ByVal cBairro As String, ByVal cCidade As String, ByVal cUF As String, ByVal cCEP As String, ByVal cTelefone As String, ByVal cFax As String, ByVal cContato As String) As Integer
        Private Declare Function ECF_VerificaRelatorioGerencialMFD Lib "CONVECF.DLL" (ByVal Relatorios As String) As Integer
        Private Declare Function ECF_ProgramaAliquota Lib "CONVECF.DLL" (ByVal Aliquota As String, ByVal Vinculo As Integer) As Integer
        Private Declare Function ECF_RetornoAliquotas Lib "CONVECF.DLL" (ByVal Aliquotas As String) As Integer
        Private Declare Function ECF_UltimoItemVendido Lib "CONVECF.DLL" (ByVal NumeroItem As String) As Integer
        Private Declare Function ECF_Sangria Lib "CONVECF.DLL" (ByVal Valor As String) As Integer
        Private Declare Function ECF_Suprimento Lib "CONVECF.DLL" (ByVal Valor As String, ByVal FormaPagamento As String) As Integer
        Private Declare Function ECF_AbreRecebimentoNaoFiscalMFD Lib "CONVECF.DLL" (ByVal CGC As String, ByVal Nome As String, ByVal Endereco As String) As Integer
        Private Declare Function ECF_EfetuaRecebimentoNaoFiscalMFD Lib "CONVECF.DLL" (ByVal IndiceTotalizador As String, ByVal ValorRecebimento As String) As Integer
        Private Declare Function ECF_FechaRecebimentoNaoFiscalMFD Lib "CONVECF.DLL" (ByVal Mensagem As String) As Integer
        Private Declare Function ECF_EfetuaFormaPagamentoNaoFiscal Lib "CONVECF.DLL" (ByVal legenda As String, ByVal valor As String, ByVal texto As String) As Integer
        Private Declare Function ECF_FechamentoDoDia Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_AtivaDesativaCorteProximoMFD Lib "CONVECF.DLL" () As Integer
        Private Declare Function ECF_Registry_Path Lib "CONVECF.DLL" (ByVal path As String) As Integer
        Private Declare Function ECF_NomeiaRelatorioGerencialMFD Lib "CONVECF.DLL" (ByVal Indice As String, ByVal Descricao As String) As Integer
        Private Declare Function ECF_NomeiaTotalizadorNaoSujeitoIcms Lib "CONVECF.DLL" (ByVal Indice As Integer, ByVal Totalizador As String) As Integer
        Private Declare Function ECF_CfgRedZAutomatico Lib "CONVECF.DLL" (ByVal zauto As String) As Integer
        Private Declare Function ECF_Registry_AplMensagem1 Lib "CONVECF.DLL" (ByVal apl As String) As Integer
        Private Declare Function ECF_Registry_AplMensagem2 Lib "CONVECF.DLL" (ByVal apl As String) As Integer
        Private Declare Function ECF_LigaDesligaJanelas Lib "CONVECF.DLL" (ByVal impressora As String, ByVal resto As String) As Integer

#End Region

#Region " Métodos Privados "

        ''' <summary>
        ''' Turns a DLL status code into either a normal return or an Exception. Only 1 and -27 can
        ''' return normally, and -27 does so only if ProcessarMensagem finds no error in the status
        ''' bytes. Codes 0, -1, -2, -3, -4, -8, -24 and -30 throw with fixed messages. Any code not
        ''' listed, for example 2 or -5, falls out of the Select and returns without an exception.
        ''' </summary>
        Private Sub ProcessarRetorno(ByVal retorno As Integer)
            Select Case retorno
                ' A zero result is treated as a communication failure, not as "false", so a call
                ' that fails to reach the printer always surfaces as an exception to the caller.
                Case 0
                    Throw New System.Exception("Erro de comunicação com o ECF.")
                Case 1
                    Exit Sub
                Case -1
                    Throw New System.Exception("Falta movimento em um dos arquivos binários.")
                Case -2
                    Throw New System.Exception("Parâmetro inválido na função.")
                Case -3
                    Throw New System.Exception("Alíquota não programada ou Não existe movimento.")
                Case -4
                    Throw New System.Exception("Indicador de isento inválido (deve ser I,F,N, ou ...)")
                Case -8
                    Throw New System.Exception("Erro no acesso a arquivo interno.")
                Case -24
                    Throw New System.Exception("Forma de pagamento não programada.")
                Case -27
                    ' -27 is not treated as final. The printer's status bytes are fetched and
                    ' decoded, and only a recognised nonzero code in ST3 becomes an exception.
                    ' Otherwise the call counts as successful.
                    ProcessarMensagem()
                    Exit Sub
                Case -30
                    Throw New System.Exception("Função não compatível com a impressora.")
            End Select
        End Sub

        ''' <summary>
        ''' Reads the printer's status bytes and throws an Exception carrying the text for ST3. ST3
        ''' = 0, or any value without a Case (including anything above 208), leaves msg empty and
        ''' returns quietly. For example, ST3 = 11 throws "IMPRESSORA SEM PAPEL." and ST3 = 0
        ''' returns.
        ''' </summary>
        Private Sub ProcessarMensagem()
            Dim acks As Integer, st1 As Integer, st2 As Integer, st3 As Integer
            ' The status read goes back through ProcessarRetorno. A failure to read the status
            ' throws that error instead, and another -27 enters this method again.
            retorno = ECF_RetornoImpressoraMFD(acks, st1, st2, st3)
            ProcessarRetorno(retorno)
            Dim msg As String = String.Empty
            ' Only ST3 is mapped; ACK, ST1 and ST2 are read but do not influence the outcome. Each
            ' branch just picks the message text, and the single throw at the end raises it.
            Select Case st3
                Case 0
                    Exit Select
                Case 1
                    msg = "COMANDO(INVÁLIDO)."
                Case 2
                    msg = "ERRO(DESCONHECIDO)."
                Case 3
                    msg = "NÚMERO DE PARÂMETRO INVÁLIDO."
                Case 4
                    msg = "TIPO DE PARÂMETRO INVÁLIDO."
                Case 5
                    msg = "TODAS ALÍQUOTAS JÁ PROGRAMADAS."
                Case 6
                    msg = "TOTALIZADOR NÃO FISCAL JÁ PROGRAMADO."
                Case 7
                    msg = "CUPOM FISCAL ABERTO."
                Case 8
                    msg = "CUPOM FISCAL FECHADO."
                Case 9
                    msg = "ECF(OCUPADO)."
                Case 10
                    msg = "IMPRESSORA EM ERRO."
                Case 11
                    msg = "IMPRESSORA SEM PAPEL."
                Case 12
                    msg = "IMPRESSORA COM CABEÇA LEVANTADA."
                Case 13
                    msg = "IMPRESSORA OFF LINE."
                Case 14
                    msg = "ALÍQUOTA NÃO PROGRAMADA."
                Case 15
                    msg = "TERMINADOR DE STRING FALTANDO."
                Case 16
                    msg = "ACRÉSCIMO OU DESCONTO MAIOR QUE O TOTAL DO CUPOM FISCAL."
                Case 17
                    msg = "CUPOM FISCAL SEM ITEM VENDIDO."
                Case 18
                    msg = "COMANDO NÃO EFETIVADO."
                Case 19
                    msg = "SEM ESPAÇO PARA NOVAS FORMAS DE PAGAMENTO."
                Case 20
                    msg = "FORMA DE PAGAMENTO NÃO PROGRAMADA."
                Case 21
                    msg = "ÍNDICE MAIOR QUE NÚMERO DE FORMA DE PAGAMENTO."
                Case 22
                    msg = "FORMAS DE PAGAMENTO ENCERRADAS."
                Case 23
                    msg = "CUPOM NÃO TOTALIZADO."
                Case 24
                    msg = "COMANDO MAIOR QUE 7Fh (127d)."
                Case 25
                    msg = "CUPOM FISCAL ABERTO E SEM ÍTEM."
                Case 26
                    msg = "CANCELAMENTO NÃO IMEDIATAMENTE APÓS."
                Case 27
                    msg = "CANCELAMENTO JÁ EFETUADO."
                Case 28
                    msg = "COMPROVANTE DE CRÉDITO OU DÉBITO NÃO PERMITIDO OU JÁ EMITIDO."
                Case 29
                    msg = "MEIO DE PAGAMENTO NÃO PERMITE TEF."
                Case 30
                    msg = "SEM COMPROVANTE NÃO FISCAL ABERTO."
                Case 31
                    msg = "COMPROVANTE DE CRÉDITO OU DÉBITO JÁ ABERTO."
                Case 32
                    msg = "REIMPRESSÃO NÃO PERMITIDA."
                Case 33
                    msg = "COMPROVANTE NÃO FISCAL JÁ ABERTO."
                Case 34
                    msg = "TOTALIZADOR NÃO FISCAL NÃO PROGRAMADO."
                Case 35
                    msg = "CUPOM NÃO FISCAL SEM ÍTEM VENDIDO."
                Case 36
                    msg = "ACRÉSCIMO E DESCONTO MAIOR QUE TOTAL CNF."
                Case 37
                    msg = "MEIO DE PAGAMENTO NÃO INDICADO."
                Case 38
                    msg = "MEIO DE PAGAMENTO DIFERENTE DO TOTAL DO RECEBIMENTO."
                Case 39
                    msg = "NÃO PERMITIDO MAIS DE UMA SANGRIA OU SUPRIMENTO."
                Case 40
                    msg = "RELATÓRIO GERENCIAL JÁ PROGRAMADO."
                Case 41
                    msg = "RELATÓRIO GERENCIAL NÃO PROGRAMADO."
                Case 42
                    msg = "RELATÓRIO GERENCIAL NÃO PERMITIDO."
                Case 43
                    msg = "MFD NÃO INICIALIZADA."
                Case 44
                    msg = "MFD(AUSENTE)."
                Case 45
                    msg = "MFD SEM NÚMERO DE SÉRIE."
                Case 46
                    msg = "MFD JÁ INICIALIZADA."
                Case 47
                    msg = "MFD(LOTADA)."
                Case 48
                    msg = "CUPOM NÃO FISCAL ABERTO."
                Case 49
                    msg = "MEMÓRIA FISCAL DESCONECTADA."
                Case 50
                    msg = "MEMÓRIA FISCAL SEM NÚMERO DE SÉRIE DA MFD."
                Case 51
                    msg = "MEMÓRIA FISCAL LOTADA."
                Case 52
                    msg = "DATA INICIAL INVÁLIDA."
                Case 53
                    msg = "DATA FINAL INVÁLIDA."
                Case 54
                    msg = "CONTADOR DE REDUÇÃO Z INICIAL INVÁLIDO."
                Case 55
                    msg = "CONTADOR DE REDUÇÃO Z FINAL INVÁLIDO."
                Case 56
                    msg = "ERRO DE ALOCAÇÃO."
                Case 57
                    msg = "DADOS DO RTC INCORRETOS."
                Case 58
                    msg = "DATA ANTERIOR AO ÚLTIMO DOCUMENTO EMITIDO."
                Case 59
                    msg = "FORA DE INTERVENÇÃO TÉCNICA."
                Case 60
                    msg = "EM INTERVENÇÃO TÉCNICA."
                Case 61
                    msg = "ERRO NA MEMÓRIA DE TRABALHO."
                Case 62
                    msg = "JÁ HOUVE MOVIMENTO NO DIA."
                Case 63
                    msg = "BLOQUEIO POR RZ."
                Case 64
                    msg = "FORMA DE PAGAMENTO ABERTA."
                Case 65
                    msg = "AGUARDANDO PRIMEIRO PROPRIETÁRIO."
                Case 66
                    msg = "AGUARDANDO(RZ)."
                Case 67
                    msg = "ECF OU LOJA IGUAL A ZERO."
                Case 68
                    msg = "CUPOM ADICIONAL NÃO PERMITIDO."
                Case 69
                    msg = "DESCONTO MAIOR QUE TOTAL VENDIDO EM ICMS."
                Case 70
                    msg = "RECEBIMENTO NÃO FISCAL NULO NÃO PERMITIDO."
                Case 71
                    msg = "ACRÉSCIMO OU DESCONTO MAIOR QUE TOTAL NÃO FISCAL."
                Case 72
                    msg = "MEMÓRIA FISCAL LOTADA PARA NOVO CARTUCHO."
                Case 73
                    msg = "ERRO DE GRAVAÇÃO NA MF."
                Case 74
                    msg = "ERRO DE GRAVAÇÃO NA MFD."
                Case 75
                    msg = "DADOS DO RTC ANTERIORES AO ÚLTIMO DOC ARMAZENADO."
                Case 76
                    msg = "MEMÓRIA FISCAL SEM ESPAÇO PARA GRAVAR LEITURAS DA MFD."
                Case 77
                    msg = "MEMÓRIA FISCAL SEM ESPAÇO PARA GRAVAR VERSAO DO SB."
                Case 78
                    msg = "DESCRIÇÃO IGUAL A DEFAULT NÃO PERMITIDO."
                Case 79
                    msg = "EXTRAPOLADO NÚMERO DE REPETIÇÕES PERMITIDAS."
                Case 80
                    msg = "SEGUNDA VIA DO COMPROVANTE DE CRÉDITO OU DÉBITO NÃO PERMITIDO."
                Case 81
                    msg = "PARCELAMENTO FORA DA SEQUÊNCIA."
                Case 82
                    msg = "COMPROVANTE DE CRÉDITO OU DÉBITO ABERTO."
                Case 83
                    msg = "TEXTO COM SEQUÊNCIA DE ESC INVÁLIDA."
                Case 84
                    msg = "TEXTO COM SEQUÊNCIA DE ESC INCOMPLETA."
                Case 85
                    msg = "VENDA COM VALOR NULO."
                Case 86
                    msg = "ESTORNO DE VALOR NULO."
                Case 87
                    msg = "FORMA DE PAGAMENTO DIFERENTE DO TOTAL DA SANGRIA."
                Case 88
                    msg = "REDUÇÃO NÃO PERMITIDA EM INTERVENÇÃO TÉCNICA."
                Case 89
                    msg = "AGUARDANDO RZ PARA ENTRADA EM INTERVENÇÃO TÉCNICA."
                Case 90
                    msg = "FORMA DE PAGAMENTO COM VALOR NULO NÃO PERMITIDO."
                Case 91
                    msg = "ACRÉSCIMO E DESCONTO MAIOR QUE VALOR DO ÍTEM."
                Case 92
                    msg = "AUTENTICAÇÃO NÃO PERMITIDA."
                Case 93
                    msg = "TIMEOUT NA VALIDAÇÃO."
                Case 94
                    msg = "COMANDO NÃO EXECUTADO EM IMPRESSORA BILHETE DE PASSAGEM."
                Case 95
                    msg = "COMANDO NÃO EXECUTADO EM IMPRESSORA DE CUPOM FISCAL."
                Case 96
                    msg = "CUPOM NÃO FISCAL FECHADO."
                Case 97
                    msg = "PARÂMETRO NÃO ASCII EM CAMPO ASCII."
                Case 98
                    msg = "PARÂMETRO NÃO ASCII NUMÉRICO EM CAMPO ASCII NUMÉRICO."
                Case 99
                    msg = "TIPO DE TRANSPORTE INVÁLIDO."
                Case 100
                    msg = "DATA E HORA INVÁLIDA."
                Case 101
                    msg = "SEM RELATÓRIO GERENCIAL OU COMPROVANTE DE CRÉDITO OU DÉBITO ABERTO."
                Case 102
                    msg = "NÚMERO DO TOTALIZADOR NÃO FISCAL INVÁLIDO."
                Case 103
                    msg = "PARÂMETRO DE ACRÉSCIMO OU DESCONTO INVÁLIDO."
                Case 104
                    msg = "ACRÉSCIMO OU DESCONTO EM SANGRIA OU SUPRIMENTO NÃO PERMITIDO."
                Case 105
                    msg = "NÚMERO DO RELATÓRIO GERENCIAL INVÁLIDO."
                Case 106
                    msg = "FORMA DE PAGAMENTO ORIGEM NÃO PROGRAMADA."
                Case 107
                    msg = "FORMA DE PAGAMENTO DESTINO NÃO PROGRAMADA."

                Case 109
                    msg = "CARACTER NUMÉRICO NA CODIFICAÇÃO GT NÃO PERMITIDO."
                Case 110
                    msg = "ERRO NA INICIALIZAÇÃO DA MF."
                Case 111
                    msg = "NOME DO TOTALIZADOR EM BRANCO NÃO PERMITIDO."
                Case 112
                    msg = "DATA E HORA ANTERIORES AO ÚLTIMO DOC ARMAZENADO."
                Case 113
                    msg = "PARÂMETRO DE ACRÉSCIMO OU DESCONTO INVÁLIDO."
                Case 114
                    msg = "ÍTEM ANTERIOR AOS TREZENTOS ÚLTIMOS."
                Case 115
                    msg = "ÍTEM NÃO EXISTE OU JÁ CANCELADO."
                Case 116
                    msg = "CÓDIGO COM ESPAÇOS NÃO PERMITIDO."
                Case 117
                    msg = "DESCRICAO SEM CARACTER ALFABÉTICO NÃO PERMITIDO."
                Case 118
                    msg = "ACRÉSCIMO MAIOR QUE VALOR DO ÍTEM."
                Case 119
                    msg = "DESCONTO MAIOR QUE VALOR DO ÍTEM."
                Case 120
                    msg = "DESCONTO EM ISS NÃO PERMITIDO."
                Case 121
                    msg = "ACRÉSCIMO EM ÍTEM JÁ EFETUADO."
                Case 122
                    msg = "DESCONTO EM ÍTEM JÁ EFETUADO."
                Case 123
                    msg = "ERRO NA MEMÓRIA FISCAL CHAMAR CREDENCIADO."
                Case 124
                    msg = "AGUARDANDO GRAVAÇÃO NA MEMÓRIA FISCAL."
                Case 125
                    msg = "CARACTER REPETIDO NA CODIFICAÇÃO DO GT."
                Case 126
                    msg = "VERSÃO JÁ GRAVADA NA MEMÓRIA FISCAL."
                Case 127
                    msg = "ESTOURO DE CAPACIDADE NO CHEQUE."
                Case 128
                    msg = "TIMEOUT NA LEITURA DO CHEQUE."
                Case 129
                    msg = "MÊS(INVÁLIDO)."
                Case 130
                    msg = "COORDENADA(INVÁLIDA)."
                Case 131
                    msg = "SOBREPOSIÇÃO DE TEXTO."
                Case 132
                    msg = "SOBREPOSIÇÃO DE TEXTO NO VALOR."
                Case 133
                    msg = "SOBREPOSIÇÃO DE TEXTO NO EXTENSO."
                Case 134
                    msg = "SOBREPOSIÇÃO DE TEXTO NO FAVORECIDO."
                Case 135
                    msg = "SOBREPOSIÇÃO DE TEXTO NA LOCALIDADE."
                Case 136
                    msg = "SOBREPOSIÇÃO DE TEXTO NO OPCIONAL."
                Case 137
                    msg = "SOBREPOSIÇÃO DE TEXTO NO DIA."
                Case 138
                    msg = "SOBREPOSIÇÃO DE TEXTO NO MÊS."
                Case 139
                    msg = "SOBREPOSIÇÃO DE TEXTO NO ANO."
                Case 140
                    msg = "USANDO MFD DE OUTRO ECF."
                Case 141
                    msg = "PRIMEIRO DADO DIFERENTE DE ESC OU 1C."
                Case 142
                    msg = "NÃO PERMITIDO ALTERAR SEM INTERVENÇÃO TÉCNICA."
                Case 143
                    msg = "DADOS DA ÚLTIMA RZ CORROMPIDOS."
                Case 144
                    msg = "COMANDO NÃO PERMITIDO NO MODO INICIALIZAÇÃO."
                Case 145
                    msg = "AGUARDANDO ACERTO DE RELÓGIO."
                Case 146
                    msg = "MFD JÁ INICIALIZADA PARA OUTRA MF."
                Case 147
                    msg = "AGUARDANDO ACERTO DO RELÓGIO OU DESBLOQUEIO PELO TECLADO."
                Case 148
                    msg = "VALOR FORMA DE PAGAMENTO MAIOR QUE MÁXIMO PERMITIDO."
                Case 149
                    msg = "RAZÃO SOCIAL EM BRANCO."
                Case 150
                    msg = "NOME DE FANTASIA EM BRANCO."
                Case 151
                    msg = "ENDEREÇO EM BRANCO."
                Case 152
                    msg = "ESTORNO DE CDC NÃO PERMITIDO."
                Case 153
                    msg = "DADOS DO PROPRIETÁRIO IGUAIS AO ATUAL."
                Case 154
                    msg = "ESTORNO DE FORMA DE PAGAMENTO NÃO PERMITIDO."
                Case 155
                    msg = "DESCRIÇÃO FORMA DE PAGAMENTO IGUAL JÁ PROGRAMADA."
                Case 156
                    msg = "ACERTO DE HORÁRIO DE VERÃO SÓ IMEDIATAMENTE APÓS RZ."
                Case 157
                    msg = "IT NÃO PERMITIDA MF RESERVADA PARA RZ."
                Case 158
                    msg = "SENHA CNPJ INVÁLIDA."
                Case 159
                    msg = "TIMEOUT NA INICIALIZAÇÃO DA NOVA MF."
                Case 160
                    msg = "NÃO ENCONTRADO DADOS NA MFD."
                Case 161
                    msg = "SANGRIA OU SUPRIMENTO DEVEM SER ÚNICOS NO CNF."
                Case 162
                    msg = "ÍNDICE DA FORMA DE PAGAMENTO NULO NÃO PERMITIDO."
                Case 163
                    msg = "UF DESTINO INVÁLIDA."
                Case 164
                    msg = "TIPO DE TRANSPORTE INCOMPATÍVEL COM UF DESTINO."
                Case 165
                    msg = "DESCRIÇÃO DO PRIMEIRO ÍTEM DO BILHETE DE PASSAGEM DIFERENTE DE 'TARIFA'."
                Case 166
                    msg = "AGUARDANDO IMPRESSÃO DE CHEQUE OU AUTENTICAÇÃO."
                Case 167
                    msg = "NÃO PERMITIDO PROGRAMAÇAO CNPJ IE COM ESPAÇOS EM BRANCO."
                Case 168
                    msg = "NÃO PERMITIDO PROGRAMAÇÃO UF COM ESPAÇOS EM BRANCO."
                Case 169
                    msg = "NÚMERO DE IMPRESSÕES DA FITA DETALHE NESTA INTERVENÇÃO TÉCNICA ESGOTADO."
                Case 170
                    msg = "CF JÁ SUBTOTALIZADO."
                Case 171
                    msg = "CUPOM NÃO SUBTOTALIZADO. "
                Case 172
                    msg = "ACRÉSCIMO EM SUBTOTAL JÁ EFETUADO."
                Case 173
                    msg = "DESCONTO EM SUBTOTAL JÁ EFETUADO."
                Case 174
                    msg = "ACRÉSCIMO NULO NÃO PERMITIDO."
                Case 175
                    msg = "DESCONTO NULO NÃO PERMITIDO."
                Case 176
                    msg = "CANCELAMENTO DE ACRÉSCIMO OU DESCONTO EM SUBTOTAL NÃO PERMITIDO."
                Case 177
                    msg = "Data(INVÁLIDA)."
                Case 178
                    msg = "VALOR DO CHEQUE NULO NÃO PERMITIDO."
                Case 179
                    msg = "VALOR DO CHEQUE INVÁLIDO."
                Case 180
                    msg = "CHEQUE SEM LOCALIDADE NÃO PERMITIDO."
                Case 181
                    msg = "CANCELAMENTO ACRÉSCIMO EM ÍTEM NÃO PERMITIDO."
                Case 182
                    msg = "CANCELAMENTO DESCONTO EM ÍTEM NÃO PERMITIDO."
                Case 183
                    msg = "NÚMERO MÁXIMO DE ÍTENS ATINGIDO."
                Case 184
                    msg = "NÚMERO DE ÍTEM NULO NÃO PERMITIDO."
                Case 185
                    msg = "MAIS QUE DUAS ALÍQUOTAS DIFERENTES NO BILHETE DE PASSAGEM NÃO PERMITIDO."
                Case 186
                    msg = "ACRÉSCIMO OU DESCONTO EM ITEM NÃO PERMITIDO."
                Case 187
                    msg = "CANCELAMENTO DE ACRÉSCIMO OU DESCONTO EM ITEM NÃO PERMITIDO."
                Case 188
                    msg = "CLICHE JÁ IMPRESSO."
                Case 189
                    msg = "TEXTO OPCIONAL DO CHEQUE EXCEDEU O MÁXIMO PERMITIDO."
                Case 190
                    msg = "IMPRESSÃO AUTOMÁTICA NO VERSO NÃO PERMITIDO NESTE EQUIPAMENTO."
                Case 191
                    msg = "TIMEOUT NA INSERÇÃO DO CHEQUE."
                Case 192
                    msg = "OVERFLOW NA CAPACIDADE DE TEXTO DO COMPROVANTE DE CRÉDITO OU DÉBITO."
                Case 193
                    msg = "PROGRAMAÇÃO DE ESPAÇOS ENTRE CUPONS MENOR QUE O MÍNIMO PERMITIDO."
                Case 194
                    msg = "EQUIPAMENTO NÃO POSSUI LEITOR DE CHEQUE."
                Case 195
                    msg = "PROGRAMAÇÃO DE ALÍQUOTA COM VALOR NULO NÃO PERMITIDO."
                Case 196
                    msg = "PARÂMETRO BAUD RATE INVÁLIDO."
                Case 197
                    msg = "CONFIGURAÇÃO PERMITIDA SOMENTE PELA PORTA DOS FISCO."
                Case 198
                    msg = "VALOR TOTAL DO ITEM EXCEDE 11 DÍGITOS."
                Case 199
                    msg = "PROGRAMAÇÃO DA MOEDA COM ESPAÇOS EM BRACO NÃO PERMITIDO."
                Case 200
                    msg = "CASAS DECIMAIS DEVEM SER PROGRAMADAS COM 2 OU 3."
                Case 201
                    msg = "NÃO PERMITE CADASTRAR USUÁRIOS DIFERENTES NA MESMA MFD."
                Case 202
                    msg = "IDENTIFICAÇÃO DO CONSUMIDOR NÃO PERMITIDA PARA SANGRIA OU SUPRIMENTO."
                Case 203
                    msg = "CASAS DECIMAIS EM QUANTIDADE MAIOR DO QUE A PERMITIDA."
                Case 204
                    msg = "CASAS DECIMAIS DO UNITÁRIO MAIOR DO QUE O PERMITIDA."
                Case 205
                    msg = "POSIÇÃO RESERVADA PARA ICMS."
                Case 206
                    msg = "POSIÇÃO RESERVADA PARA ISS."
                Case 207
                    msg = "TODAS AS ALÍQUOTAS COM A MESMA VINCULAÇÃO NÃO PERMITIDO."
                Case 208
                    msg = "DATA DE EMBARQUE ANTERIOR A DATA DE EMISSÃO."
            End Select

            ' The throw happens once, after the Select, so adding a new code only needs a new Case
            ' that assigns msg.
            If msg <> String.Empty Then Throw New System.Exception(msg)
        End Sub

#End Region

#Region " Métodos Públicos "

        ''' <summary>
        ''' Nothing needs setting up. The port is opened later by AbrirPorta, or by VerificarEstado,
        ''' which reopens it.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Opens a coupon with an empty customer document, so no buyer is identified on the
        ''' printout.
        ''' </summary>
        Public Sub AbrirCupomFiscal() Implements [Interface].IECF.AbrirCupomFiscal
            retorno = ECF_AbreCupom("")
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Each customer field is cut to the length given to ECF_AbreCupomMFD: CNPJ to 20
        ''' characters, trade name to 30, address to 80. A 35-character name is printed as its first
        ''' 30 characters. Left returns an empty string for a Nothing field, but a Nothing cliente
        ''' fails on the first property access.
        ''' </summary>
        Public Sub AbrirCupomFiscal(ByVal cliente As Cliente) Implements [Interface].IECF.AbrirCupomFiscal
            retorno = ECF_AbreCupomMFD(Left(cliente.CNPJ, 20), Left(cliente.NomeFantasia, 30), Left(cliente.Endereco, 80))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' A failed drawer pulse throws through ProcessarRetorno like any other command, so callers
        ''' cannot treat the drawer as fire-and-forget.
        ''' </summary>
        Public Sub AbrirGaveta() Implements [Interface].IECF.AbrirGaveta
            retorno = ECF_AcionaGaveta()
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Before opening the unnamed report, an open gerencial report and then an open linked
        ''' receipt are closed, so the open does not meet a document still in progress. A status
        ''' buffer counts as open if it contains "1" anywhere in its two characters. If either close
        ''' fails, the exception stops the method and nothing new is opened.
        ''' </summary>
        Public Sub AbrirGerencial() Implements [Interface].IECF.AbrirGerencial
            ' Verificar se já existe um relatório aberto e fecha-lo.
            Dim status As String = Space(2)
            retorno = ECF_StatusRelatorioGerencial(status)
            ProcessarRetorno(retorno)
            ' FecharRelatorio is called with the matching type, so the gerencial close command is
            ' sent only when the gerencial status reported open.
            If status.Contains("1") Then FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
            ' Verificar se já existe um relatorio vinculado aberto e fecha-lo.
            status = Space(2)
            retorno = ECF_StatusComprovanteNaoFiscalVinculado(status)
            ProcessarRetorno(retorno)
            If status.Contains("1") Then FecharRelatorio(Tipos.TipoRelatorio.Vinculado)
            ' Opens the report with no index, unlike the overloads below, which pick a numbered
            ' report through the MFD variant.
            retorno = ECF_AbreRelatorioGerencial()
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Same close-then-open sequence as the parameterless overload, but the report number is
        ''' sent as at least two digits: 4 becomes "04", 12 stays "12". A negative or three-digit
        ''' Short still formats; the printer decides whether to accept it.
        ''' </summary>
        Public Sub AbrirGerencial(ByVal indice As Short) Implements [Interface].IECF.AbrirGerencial
            ' Verificar se já existe um relatório aberto e fecha-lo.
            Dim status As String = Space(2)
            retorno = ECF_StatusRelatorioGerencial(status)
            ProcessarRetorno(retorno)
            If status.Contains("1") Then FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
            ' Verificar se já existe um relatorio vinculado aberto e fecha-lo.
            status = Space(2)
            retorno = ECF_StatusComprovanteNaoFiscalVinculado(status)
            ProcessarRetorno(retorno)
            If status.Contains("1") Then FecharRelatorio(Tipos.TipoRelatorio.Vinculado)
            ' Abrir o relatório solicitado.
            retorno = ECF_AbreRelatorioGerencialMFD(indice.ToString("00"))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Maps the report kind to the slot numbers that ConfigurarRelatorios names. MeiosPagto is
        ''' 2, IdentPafEcf 3, DavEmitidos 4, ConferenciaMesa 5, MesasAbertas 6,
        ''' TransferenciaEntreMesas 7, AbastecimentosPendentes 8, ControleEncerrantes 9 and
        ''' CartaoPresente 10. Any other value keeps the default of 1.
        ''' </summary>
        Public Sub AbrirGerencial(ByVal tipoGerencial As Tipos.Gerenciais) Implements [Interface].IECF.AbrirGerencial
            Dim numero As Short = 1
            If tipoGerencial = Tipos.Gerenciais.MeiosPagto Then
                numero = 2
            ElseIf tipoGerencial = Tipos.Gerenciais.IdentPafEcf Then
                numero = 3
            ElseIf tipoGerencial = Tipos.Gerenciais.DavEmitidos Then
                numero = 4
            ElseIf tipoGerencial = Tipos.Gerenciais.ConferenciaMesa Then
                numero = 5
            ElseIf tipoGerencial = Tipos.Gerenciais.MesasAbertas Then
                numero = 6
            ElseIf tipoGerencial = Tipos.Gerenciais.TransferenciaEntreMesas Then
                numero = 7
            ElseIf tipoGerencial = Tipos.Gerenciais.AbastecimentosPendentes Then
                numero = 8
            ElseIf tipoGerencial = Tipos.Gerenciais.ControleEncerrantes Then
                numero = 9
            ElseIf tipoGerencial = Tipos.Gerenciais.CartaoPresente Then
                numero = 10
            End If

            ' Passes the number to the Short overload, which closes any open report first and
            ' sends the number as "01" to "10".
            AbrirGerencial(numero)
        End Sub

        ''' <summary>
        ''' Opening the port has to come before any other command. VerificarEstado calls this right
        ''' after FecharPorta to start from a fresh connection.
        ''' </summary>
        Public Sub AbrirPorta() Implements [Interface].IECF.AbrirPorta
            retorno = ECF_AbrePortaSerial()
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' The amount goes out with two decimals using the current culture's separator, so 15.5
        ''' becomes "15.50" or "15,50". The CNPJ, name and address arguments are empty, so the
        ''' linked receipt carries no customer identification.
        ''' </summary>
        Public Sub AbrirVinculado(ByVal formaPagamento As String, ByVal valorFormaPagamento As Decimal, ByVal numeroCupom As String) Implements [Interface].IECF.AbrirVinculado
            retorno = ECF_AbreComprovanteNaoFiscalVinculadoMFD(formaPagamento, valorFormaPagamento.ToString("0.00"), numeroCupom, "", "", "")
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Adds one cent to the last sold item, found by asking the printer for its last item
        ''' number. The value is the 14-digit string ending in 1, the DLL's fixed-width amount, and
        ''' "$" marks it as an amount rather than a percentage.
        ''' </summary>
        Public Sub AcrescentarUmCentavo(Optional ByVal numeroItem As Long = 1) Implements [Interface].IECF.AcrescentarUmCentavo
            ' Verifica o indice do último item vendido.
            Dim item As String = Space(4)
            ' The item number comes back in a 4-character buffer such as "  12".
            retorno = ECF_UltimoItemVendido(item)
            ProcessarRetorno(retorno)

            ' Convert.ToInt32 accepts the surrounding spaces, so "  12" becomes 12 and is sent as
            ' "012". A buffer the DLL left blank makes the conversion throw a FormatException
            ' before any increase is sent.
            retorno = ECF_AcrescimoDescontoItemMFD(Convert.ToInt32(item).ToString("000"), "A", "$", "00000000000001")
            ProcessarRetorno(retorno)
        End Sub

        Public Sub AcrescentarValorItem(ByVal valor As Decimal) Implements [Interface].IECF.AcrescentarValorItem
            ' Verifica o indice do último item vendido.
            Dim item As String = Space(4)
            retorno = ECF_UltimoItemVendido(item)
            ProcessarRetorno(retorno)

            ' valor > 0 selects "A" and anything else selects "D", so zero goes as a zero
            ' discount. The amount is the absolute value of valor in hundredths, 14 digits: 1.5
            ' becomes "00000000000150".
            retorno = ECF_AcrescimoDescontoItemMFD(Convert.ToInt32(item).ToString("000"), IIf(valor > 0, "A", "D").ToString, "$", ((Math.Abs(valor) * 100).ToString("00000000000000")))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' One blank line per requested line, so linhas = 3 prints three. Each line goes through
        ''' ImprimirLinhaRelatorio and lands in whichever report is open; tipoDoc has no effect.
        ''' </summary>
        Public Sub AvancarPapel(ByVal linhas As Integer, Optional ByVal tipoDoc As Tipos.TipoRelatorio = Tipos.TipoRelatorio.Gerencial) Implements [Interface].IECF.AvancarPapel
            For cont As Integer = 0 To linhas - 1
                ImprimirLinhaRelatorio("  ")
            Next
        End Sub

        ''' <summary>
        ''' Sends the command to switch the cut for the next document. The result is stored in
        ''' retorno, but ProcessarRetorno is not called, so a failure here raises no exception.
        ''' </summary>
        Public Sub AcionarGilhotina() Implements [Interface].IECF.AcionarGilhotina
            retorno = ECF_AtivaDesativaCorteProximoMFD()
        End Sub

        ''' <summary>
        ''' Cancels the current coupon, or the last one if the printer allows it. CancelarCupom is
        ''' also the rollback step in ImprimirRecebimentoNaoFiscal, whose error handling relies on
        ''' this method leaving its result in retorno.
        ''' </summary>
        Public Sub CancelarCupom(Optional ByVal vendaNaoSalva As Boolean = False) Implements [Interface].IECF.CancelarCupom
            retorno = ECF_CancelaCupom()
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' The item number is sent as three digits: 7 becomes "007". Numbers above 999 print in
        ''' full and the printer decides whether they are valid.
        ''' </summary>
        Public Sub CancelarItem(ByVal numeroItem As Integer) Implements [Interface].IECF.CancelarItem
            retorno = ECF_CancelaItemGenerico(numeroItem.ToString("000"))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Cancels the item sold just before, with no number. The printer refuses if another
        ''' command came in between (its message 26).
        ''' </summary>
        Public Sub CancelarItem() Implements [Interface].IECF.CancelarItem
            retorno = ECF_CancelaItemAnterior()
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Programs the names of gerencial reports 2 to 9 and of non-ICMS totalizer 3. Each name is
        ''' cut to 13 characters: "MEIOS DE PAGTO" is sent as "MEIOS DE PAGT" and "CONFERENCIA MES"
        ''' as "CONFERENCIA M". The calls run in order, and the first rejected one throws, leaving
        ''' the later slots unnamed. Totalizer 3 is the index "03" that ImprimirRecebimentoNaoFiscal
        ''' records values on.
        ''' </summary>
        Public Sub ConfigurarRelatorios() Implements [Interface].IECF.ConfigurarRelatorios
            retorno = ECF_NomeiaRelatorioGerencialMFD("2", Left("MEIOS DE PAGTO", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("3", Left("IDENT PAF-ECF", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("4", Left("DAV EMITIDOS", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("5", Left("CONFERENCIA MES", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("6", Left("MESAS ABERTAS", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("7", Left("TRANS ENTRE MES", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("8", Left("ABAST PENDENTE", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("9", Left("CONT ENCERRANTE", 13))
            ProcessarRetorno(retorno)
            retorno = ECF_NomeiaRelatorioGerencialMFD("9", Left("CONFIGURACAO", 13))
            ProcessarRetorno(retorno)

            ' CONFIGURAÇÃO DE NOME DE RECEBIMENTO DE DEBITOS
            retorno = ECF_NomeiaTotalizadorNaoSujeitoIcms(3, Left("Receb.Debitos", 13))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' The amount uses the current culture's separator with two decimals, so 25 is sent as
        ''' "25.00" or "25,00". The forma text must match a payment form already programmed in the
        ''' printer, otherwise ProcessarRetorno throws for code -24 or ST3 20.
        ''' </summary>
        Public Sub EfetuarPagamento(ByVal forma As String, ByVal valor As Decimal) Implements [Interface].IECF.EfetuarPagamento
            retorno = ECF_EfetuaFormaPagamento(forma, valor.ToString("0.00"))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Builds Ato_Cotepe.txt for a date range and signs it. MF.bin is downloaded, part 1 is
        ''' produced from MF.bin and part 2 from the printer, part 1 is spliced into part 2, the
        ''' merged file is written, both parts are deleted and the result is signed. Each DLL step
        ''' is checked before the files are read, so a failing step leaves the previous
        ''' Ato_Cotepe.txt untouched.
        ''' </summary>
        Public Sub EmitirArquivoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements [Interface].IECF.EmitirArquivoMFD
            ' Download MF.BIN
            retorno = ECF_DownloadMF(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ' Part 1 below reads this MF.bin, so the download has to succeed first.
            ' ProcessarRetorno stops the method here if it does not.
            ProcessarRetorno(retorno)

            ' Parte 1 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD(
                    "2",
                    dataInicial.ToString("ddMMyyyy"),
                    dataFinal.ToString("ddMMyyyy"),
                    Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"),
                    Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ' Part 2 is requested with an empty binary path, unlike part 1, so it is produced from
            ' the printer rather than from MF.bin.
            ProcessarRetorno(retorno)

            ' Parte 2 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD("2", dataInicial.ToString("ddMMyyyy"), dataFinal.ToString("ddMMyyyy"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"), "")
            ProcessarRetorno(retorno)

            ' Lines beginning with E01 or E02 are left out of part 1, so the merged file keeps
            ' only part 2's E01 and E02 records.
            Dim linhas1() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt")) _
                                  Where Not n.StartsWith("E01") And Not n.StartsWith("E02") _
                                  Select n).ToArray

            Dim linhas2() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt")) _
                                       Select n).ToArray


            ' Collects the merged output in memory, so nothing is written until both parts have
            ' been read in full.
            Dim novasLinhas As New List(Of String)

            ' Counts part 2 lines as they are copied. Part 1 is inserted once, right after the
            ' second one. For part 2 lines L1, L2, L3 and filtered part 1 lines P1, P2 the output
            ' is L1, L2, P1, P2, L3. With fewer than two part 2 lines, part 1 never appears in the
            ' output.
            Dim sequencial As Short = 1

            ' Posiciona o TDM após Versao do SB
            For Each velhalinha As String In linhas2
                ' The three characters at positions 112 to 114 of each E01 line are replaced by
                ' "TDM", and the rest of the line keeps its position. An E01 line shorter than 115
                ' characters makes Substring throw.
                If velhalinha.StartsWith("E01") Then
                    Dim labelVS As String = velhalinha.Substring(0, 112)
                    Dim linhaVS As String = velhalinha.Substring(115)
                    velhalinha = String.Format("{0}TDM{1}", labelVS, linhaVS)
                End If

                novasLinhas.Add(velhalinha)

                ' Insertion depends on position, not on record type. If part 2 ever starts with a
                ' different number of header lines, the inserted block moves with the count.
                If sequencial = 2 Then
                    For Each novalinha As String In linhas1
                        novasLinhas.Add(novalinha)
                    Next
                End If

                sequencial += 1S
            Next

            ' StreamWriter creates or overwrites Ato_Cotepe.txt in PAF_PastaArquivoMFD with the
            ' framework's default UTF-8 encoding.
            Using sw As New StreamWriter(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"))
                For Each linha As String In novasLinhas
                    sw.WriteLine(linha)
                Next

                sw.Flush()
                sw.Close()
            End Using

            ' The two intermediate files are removed only after the merge succeeds. If an earlier
            ' step throws they stay on disk, and the next run overwrites them.
            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"))
            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"))

            ' Signing runs only if the merged file exists, and it uses the same path the
            ' StreamWriter just wrote.
            If File.Exists(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt")) Then AssinaturaEAD.AssinarArquivo(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"), False)
        End Sub

        ''' <summary>
        ''' Builds the same merged Ato_Cotepe.txt for a COO range. Part 2 is produced first from COO
        ''' numbers, and its E14 lines supply the dates for part 1, which can only be requested by
        ''' date. The date span therefore runs from the first E14 line to the last E14 line of the
        ''' range.
        ''' </summary>
        Public Sub EmitirArquivoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer) Implements [Interface].IECF.EmitirArquivoMFD

            ' Download MF.BIN
            retorno = ECF_DownloadMF(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ProcessarRetorno(retorno)

            ' Parte 2 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD("2", cooInicial.ToString("0000000"), cooFinal.ToString("0000000"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"), "")
            ' The COO bounds go out as seven digits: 152 becomes "0000152".
            ProcessarRetorno(retorno)

            ' Only E14 lines are kept here. Their order in the file decides which one counts as
            ' first and which as last.
            Dim linhasNaoFiscalHomologacao As String() = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt")) _
                                                         Where n.StartsWith("E14") _
                                                         Select n).ToArray

            Dim inicialNaoFiscalHomologacao As String = String.Empty
            Dim finalNaoFiscalHomologacao As String = String.Empty

            ' With no E14 lines both strings stay empty, and the Substring calls below throw
            ' ArgumentOutOfRangeException before part 1 is requested.
            If linhasNaoFiscalHomologacao.Count > 0 Then
                inicialNaoFiscalHomologacao = linhasNaoFiscalHomologacao.First()
                finalNaoFiscalHomologacao = linhasNaoFiscalHomologacao.Last()
            End If

            ' Eight characters starting at index 58 of each E14 line hold the date as year, month
            ' and day: the first four characters become the year, the next two the month and the
            ' last two the day.
            Dim dataInicial As String = inicialNaoFiscalHomologacao.Substring(58, 8)
            Dim dataFinal As String = finalNaoFiscalHomologacao.Substring(58, 8)

            ' The string pieces reach the Date constructor by implicit conversion. A non-numeric
            ' piece throws InvalidCastException, and an impossible month or day throws
            ' ArgumentOutOfRangeException.
            Dim cData1 As Date = New Date(Left(dataInicial, 4), Mid(dataInicial, 5, 2), Right(dataInicial, 2))
            Dim cData2 As Date = New Date(Left(dataFinal, 4), Mid(dataFinal, 5, 2), Right(dataFinal, 2))


            ' MF.bin is downloaded again so that part 1 reads a fresh copy of the binary for the
            ' derived date range.
            retorno = ECF_DownloadMF(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ProcessarRetorno(retorno)

            ' Parte 1 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD("2", cData1.ToString("ddMMyyyy"), cData2.ToString("ddMMyyyy"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ProcessarRetorno(retorno)

            ' From here on the merge matches the date overload: part 1 loses its E01 and E02 lines
            ' and is inserted after the second line of part 2, E01 lines get "TDM" at positions
            ' 112 to 114, and the result is written, the parts deleted and the file signed.
            Dim linhas1() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt")) _
                                      Where Not n.StartsWith("E01") And Not n.StartsWith("E02") _
                                      Select n).ToArray

            Dim linhas2() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt")) _
                                       Select n).ToArray

            Dim novasLinhas As New List(Of String)

            Dim sequencial As Short = 1

            ' Posiciona o TDM após Versao do SB
            For Each velhalinha As String In linhas2
                If velhalinha.StartsWith("E01") Then
                    Dim labelVS As String = velhalinha.Substring(0, 112)
                    Dim linhaVS As String = velhalinha.Substring(115)
                    velhalinha = String.Format("{0}TDM{1}", labelVS, linhaVS)
                End If

                novasLinhas.Add(velhalinha)

                ' Part 1 goes in after part 2's second line, as in the date overload.
                If sequencial = 2 Then
                    For Each novalinha As String In linhas1
                        novasLinhas.Add(novalinha)
                    Next
                End If

                sequencial += 1S
            Next

            Using sw As New StreamWriter(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"))
                For Each linha As String In novasLinhas
                    sw.WriteLine(linha)
                Next

                sw.Flush()
                sw.Close()
            End Using

            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"))
            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"))

            If File.Exists(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt")) Then AssinaturaEAD.AssinarArquivo(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"), False)
        End Sub

        ''' <summary>
        ''' Date-range export with a download type. tipoDownload 0 sends "2" and any other value
        ''' sends "3". The choice applies only to the first argument of the part 1 request. Part 2
        ''' is always requested with "2". Merge, cleanup and signing match the two-argument date
        ''' overload.
        ''' </summary>
        Public Sub EmitirArquivoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date, ByVal tipoDownload As Integer) Implements [Interface].IECF.EmitirArquivoMFD
            Dim downloadMfd As String

            ' Only 0 is special: 1, 5 and -1 all select "3".
            If tipoDownload = 0 Then downloadMfd = "2" Else downloadMfd = "3"
            ' Download MF.BIN
            retorno = ECF_DownloadMF(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ProcessarRetorno(retorno)

            ' Parte 1 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD(downloadMfd, dataInicial.ToString("ddMMyyyy"), dataFinal.ToString("ddMMyyyy"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ' Part 1 reads MF.bin with the selected type. Part 2 follows with the fixed "2" and no
            ' binary path.
            ProcessarRetorno(retorno)

            ' Parte 2 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD("2", dataInicial.ToString("ddMMyyyy"), dataFinal.ToString("ddMMyyyy"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"), "")
            ProcessarRetorno(retorno)

            Dim linhas1() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt")) _
                                      Where Not n.StartsWith("E01") And Not n.StartsWith("E02") _
                                      Select n).ToArray

            Dim linhas2() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt")) _
                                       Select n).ToArray

            Dim novasLinhas As New List(Of String)

            Dim sequencial As Short = 1

            ' Posiciona o TDM após Versao do SB
            For Each velhalinha As String In linhas2
                If velhalinha.StartsWith("E01") Then
                    Dim labelVS As String = velhalinha.Substring(0, 112)
                    Dim linhaVS As String = velhalinha.Substring(115)
                    velhalinha = String.Format("{0}TDM{1}", labelVS, linhaVS)
                End If

                novasLinhas.Add(velhalinha)

                If sequencial = 2 Then
                    For Each novalinha As String In linhas1
                        novasLinhas.Add(novalinha)
                    Next
                End If

                sequencial += 1S
            Next

            Using sw As New StreamWriter(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"))
                For Each linha As String In novasLinhas
                    sw.WriteLine(linha)
                Next

                sw.Flush()
                sw.Close()
            End Using

            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"))
            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"))

            If File.Exists(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt")) Then AssinaturaEAD.AssinarArquivo(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"), False)
        End Sub

        ''' <summary>
        ''' COO-range export with a download type. Unlike the date overload, the selected type is
        ''' applied to the part 2 request, while part 1, requested by the dates derived from E14
        ''' lines, always uses "2". Merge, cleanup and signing match the other overloads.
        ''' </summary>
        Public Sub EmitirArquivoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer, ByVal tipoDownload As Integer) Implements [Interface].IECF.EmitirArquivoMFD
            Dim downloadMfd As String

            ' 0 selects "2" and every other value selects "3".
            If tipoDownload = 0 Then downloadMfd = "2" Else downloadMfd = "3"

            ' Download MF.BIN
            retorno = ECF_DownloadMF(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ProcessarRetorno(retorno)

            ' Parte 2 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD(downloadMfd, cooInicial.ToString("0000000"), cooFinal.ToString("0000000"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"), "")
            ' Part 2 by COO range with the selected type. Its E14 lines determine the dates for
            ' part 1 below.
            ProcessarRetorno(retorno)

            ' With no E14 lines the date strings stay empty, and the Substring calls that follow
            ' throw.
            Dim linhasNaoFiscalHomologacao As String() = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt")) _
                                                         Where n.StartsWith("E14") _
                                                         Select n).ToArray

            Dim inicialNaoFiscalHomologacao As String = String.Empty
            Dim finalNaoFiscalHomologacao As String = String.Empty

            If linhasNaoFiscalHomologacao.Count > 0 Then
                inicialNaoFiscalHomologacao = linhasNaoFiscalHomologacao.First()
                finalNaoFiscalHomologacao = linhasNaoFiscalHomologacao.Last()
            End If

            Dim dataInicial As String = inicialNaoFiscalHomologacao.Substring(58, 8)
            Dim dataFinal As String = finalNaoFiscalHomologacao.Substring(58, 8)

            ' Integer.Parse converts each piece explicitly. The result matches the implicit
            ' conversion used in the two-argument COO overload.
            Dim cData1 As Date = New Date(Integer.Parse(Left(dataInicial, 4)), Integer.Parse(Mid(dataInicial, 5, 2)), Integer.Parse(Right(dataInicial, 2)))
            Dim cData2 As Date = New Date(Integer.Parse(Left(dataFinal, 4)), Integer.Parse(Mid(dataFinal, 5, 2)), Integer.Parse(Right(dataFinal, 2)))

            ' Download MF.BIN
            retorno = ECF_DownloadMF(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ' MF.bin is downloaded twice in this method, before part 2 and again here, so part 1
            ' reads a copy taken after the E14 scan.
            ProcessarRetorno(retorno)

            ' Parte 1 do Ato Cotepe
            retorno = ECF_ReproduzirMemoriaFiscalMFD("2", cData1.ToString("ddMMyyyy"), cData2.ToString("ddMMyyyy"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"), Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "MF.bin"))
            ProcessarRetorno(retorno)

            Dim linhas1() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt")) _
                                      Where Not n.StartsWith("E01") And Not n.StartsWith("E02") _
                                      Select n).ToArray

            Dim linhas2() As String = (From n In System.IO.File.ReadAllLines(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt")) _
                                       Select n).ToArray

            Dim novasLinhas As New List(Of String)

            Dim sequencial As Short = 1

            ' Posiciona o TDM após Versao do SB
            For Each velhalinha As String In linhas2
                If velhalinha.StartsWith("E01") Then
                    Dim labelVS As String = velhalinha.Substring(0, 112)
                    Dim linhaVS As String = velhalinha.Substring(115)
                    velhalinha = String.Format("{0}TDM{1}", labelVS, linhaVS)
                End If

                novasLinhas.Add(velhalinha)

                If sequencial = 2 Then
                    For Each novalinha As String In linhas1
                        novasLinhas.Add(novalinha)
                    Next
                End If

                sequencial += 1S
            Next

            Using sw As New StreamWriter(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"))
                For Each linha As String In novasLinhas
                    sw.WriteLine(linha)
                Next

                sw.Flush()
                sw.Close()
            End Using

            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte1.txt"))
            File.Delete(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe_Parte2.txt"))

            If File.Exists(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt")) Then AssinaturaEAD.AssinarArquivo(Path.Combine(MireriaConfig.PAF_PastaArquivoMFD, "Ato_Cotepe.txt"), False)
        End Sub

        ''' <summary>
        ''' Prints the DAV list on gerencial report 4 (via DavEmitidos). Each element of dados must
        ''' be a String, or the For Each cast fails.
        ''' </summary>
        Public Sub EmitirDAVGerencial(ByVal dados As System.Collections.ArrayList) Implements [Interface].IECF.EmitirDAVGerencial
            AbrirGerencial(Tipos.Gerenciais.DavEmitidos)

            ' If printing a line throws, the loop stops with the report still open. The next
            ' AbrirGerencial call closes it before opening another.
            For Each linha As String In dados
                ImprimirLinhaRelatorio(linha, False)
            Next

            ' The report is closed only when every line printed.
            FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
        End Sub

        ''' <summary>
        ''' Downloads the MFD mirror for a date range into Espelho.txt and signs it. The path is
        ''' built by string concatenation with a backslash, so PAF_PastaEspelhoMFD must not end in
        ''' one or the path gets a double separator.
        ''' </summary>
        Public Sub EmitirEspelhoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements [Interface].IECF.EmitirEspelhoMFD
            Dim nomeArquivo As String = MireriaConfig.PAF_PastaEspelhoMFD & "\Espelho.txt"

            ' Download type "1" pairs with dates in ddMMyyyy form. The COO overload uses type "2"
            ' with six-digit numbers. The last argument is "1" in both overloads.
            retorno = ECF_DownloadMFD(nomeArquivo, "1", dataInicial.ToString("ddMMyyyy"), dataFinal.ToString("ddMMyyyy"), "1")
            ProcessarRetorno(retorno)

            ' The file is signed right after the download, so a failed download throws before
            ' anything is signed.
            AssinaturaEAD.AssinarArquivo(nomeArquivo, False)
        End Sub

        ''' <summary>
        ''' Same output file as the date overload, so each mirror download replaces the previous
        ''' Espelho.txt.
        ''' </summary>
        Public Sub EmitirEspelhoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer) Implements [Interface].IECF.EmitirEspelhoMFD
            Dim nomeArquivo As String = MireriaConfig.PAF_PastaEspelhoMFD & "\Espelho.txt"

            ' The COO bounds go out as six digits here (152 becomes "000152"), while
            ' EmitirArquivoMFD uses seven.
            retorno = ECF_DownloadMFD(nomeArquivo, "2", cooInicial.ToString("000000"), cooFinal.ToString("000000"), "1")
            ProcessarRetorno(retorno)

            AssinaturaEAD.AssinarArquivo(nomeArquivo, False)
        End Sub

        ''' <summary>
        ''' Prints the PAF-ECF identification on gerencial report 3 (via IdentPafEcf) in a fixed
        ''' order: report number, developer data, version, and the executable and DLL names, each
        ''' followed by its MD5 line, then the ER version and the printer serial number from
        ''' MireriaConfig. The printer receives the lines in exactly this order, so inserting or
        ''' reordering lines changes the printed document.
        ''' </summary>
        Public Sub EmitirIdentificacaoPAFECF() Implements [Interface].IECF.EmitirIdentificacaoPAFECF
            AbrirGerencial(Tipos.Gerenciais.IdentPafEcf)

            ' The parteTexto flag differs between this first line (False) and the rest (True), but
            ' ImprimirLinhaRelatorio sends the text the same way for either value.
            ImprimirLinhaRelatorio("Número Laudo: " & MireriaConfig.PAF_NumeroLaudo, False)
            ImprimirLinhaRelatorio("CNPJ Empresa Desenvolvedora: " & Informacoes.CNPJ, True)
            ImprimirLinhaRelatorio("Razão Social: " & Informacoes.RazaoSocial, True)
            ImprimirLinhaRelatorio("Endereço: " & Informacoes.Endereco, True)
            ImprimirLinhaRelatorio("Tefefone: " & Informacoes.Fone, True)
            ImprimirLinhaRelatorio("Contato: " & Informacoes.Contato, True)
            ImprimirLinhaRelatorio("Nome Comercial: " & Informacoes.NomeComercial, True)
            ImprimirLinhaRelatorio("Versão: " & Informacoes.Versao, True)
            ImprimirLinhaRelatorio("Principal Arquivo Executável: Mireria.exe", True)
            ' The application's MD5 is printed twice, once under the main executable line and
            ' again under the "Demais arquivos" list.
            ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo, True)
            ImprimirLinhaRelatorio("Demais arquivos", True)
            ImprimirLinhaRelatorio("Mireria.exe", True)
            ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo, True)
            ImprimirLinhaRelatorio("Arquivo: " & Informacoes.NomeMireriaLib1, True)
            ImprimirLinhaRelatorio(Informacoes.MD5Lib1, True)
            ImprimirLinhaRelatorio("Arquivo: Bemafi32.dll", True)
            ImprimirLinhaRelatorio(Informacoes.MD5Bematech, True)
            ImprimirLinhaRelatorio("Arquivo: DarumaFrameWork.dll", True)
            ImprimirLinhaRelatorio(Informacoes.MD5Daruma, True)
            ImprimirLinhaRelatorio("Arquivo: Elgin.dll", True)
            ImprimirLinhaRelatorio(Informacoes.MD5Elgin, True)
            ImprimirLinhaRelatorio("Arquivo: InterfaceEpson.dll", True)
            ImprimirLinhaRelatorio(Informacoes.MD5Epson, True)
            ImprimirLinhaRelatorio("Arquivo: SWMFD.DLL", True)
            ImprimirLinhaRelatorio(Informacoes.MD5Sweda, True)
            ImprimirLinhaRelatorio("Arquivo: DLLG2.dll", True)
            ImprimirLinhaRelatorio(Informacoes.MD5Urano, True)
            ImprimirLinhaRelatorio("Arquivo: ListaArquivos.txt:", True)
            ImprimirLinhaRelatorio(Informacoes.MD5, True)
            ImprimirLinhaRelatorio("Versão ER PAF-ECF: " & Informacoes.VersaoER_PAF_ECF, True)
            ImprimirLinhaRelatorio("ECF: " & MireriaConfig.PAF_ECF_NumeroSerie, True)

            FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
        End Sub

        ''' <summary>
        ''' If the printer reports no open fiscal day, this opens the day with a zero amount and no
        ''' payment form instead of running an X reading. Only when a day is already open does it
        ''' print the X reading.
        ''' </summary>
        Public Sub EmitirLeituraX() Implements [Interface].IECF.EmitirLeituraX
            Dim diaAberto As String = Space(2)
            retorno = ECF_VerificaDiaAberto(diaAberto)
            ProcessarRetorno(retorno)

            ' The two-character day flag is converted to a number, so " 0" and "00" both select
            ' the day-opening branch. A blank buffer makes Convert.ToInt32 throw FormatException.
            If Convert.ToInt32(diaAberto) = 0 Then
                retorno = ECF_AberturaDoDia("0", "")
                ProcessarRetorno(retorno)
            Else
                retorno = ECF_LeituraX()
                ProcessarRetorno(retorno)
            End If
        End Sub

        ''' <summary>
        ''' Runs the X reading to a file instead of paper and returns its text. The DLL is first
        ''' pointed at PAF_PastaDemaisArquivos, and retorno.txt is then read from that same folder,
        ''' so both must use the same path.
        ''' </summary>
        Public Function ReceberLeituraX() As String Implements [Interface].IECF.ReceberLeituraX
            ' Setting the path has to come before ECF_LeituraXSerial, otherwise the file would be
            ' written somewhere other than where the reader below looks.
            retorno = ECF_Registry_Path(MireriaConfig.PAF_PastaDemaisArquivos)
            ProcessarRetorno(retorno)

            retorno = ECF_LeituraXSerial()
            ProcessarRetorno(retorno)

            ' The file is decoded as ASCII, so any byte above 127 in the printer's output comes
            ' back as "?".
            Using leitor As StreamReader = New StreamReader(Path.Combine(MireriaConfig.PAF_PastaDemaisArquivos, "retorno.txt"), Encoding.ASCII)
                Return leitor.ReadToEnd()
            End Using
        End Function

        ''' <summary>
        ''' Prints the payment-methods report on gerencial report 2: header lines, fiscal entries,
        ''' non-fiscal entries, per-day totals from dadosLista, and a period total. Any exception
        ''' goes to the Catch, which closes the report if it is still open and rethrows.
        ''' </summary>
        Public Sub EmitirMeiosPagto(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements [Interface].IECF.EmitirMeiosPagto
            Try
                AbrirGerencial(Tipos.Gerenciais.MeiosPagto)

                ' The header is laid out for 48 columns, the same width as the dashed separator
                ' lines.
                ImprimirLinhaRelatorio("IDENTIF.         TIPO DOC.      VL. ACUMUL. (R$)", False)
                ImprimirLinhaRelatorio("        DATA", False)
                ImprimirLinhaRelatorio("------------------------------------------------", False)
                ImprimirLinhaRelatorio("------------------------------------------------")

                Dim lista As ArrayList

                ' --------------------------------------------------------------------------
                ' ---------------------- OPERAÇÕES FISCAIS ---------------------------------
                ' --------------------------------------------------------------------------
                ImprimirLinhaRelatorio(vbCrLf & "Operações fiscais: " & dataInicial.ToShortDateString() & " a " & dataFinal.ToShortDateString() & vbCrLf)
                ' Lines sent with vbCrLf embedded go to the printer in one call.
                ' ECF_EnviarTextoCNF is the only place that turns them into printed lines.
                ImprimirLinhaRelatorio("------------------------------------------------")

                ' Collects each entry's IdDoc and value from both loops. The "Totalizador por dia"
                ' section prints its LinhaAcumulada lines as they are.
                Dim dadosLista As New Modelos.Dados.TotaisPorFormaAgrupado

                Dim totalFiscal As Modelos.Dados.TotaisPorForma = Nothing
                For Each totalFiscal In lista
                    dadosLista.Add(totalFiscal.IdDoc, totalFiscal.ValorAcumulado)

                    ' Columns: IdDoc, 15 spaces, the form name, spaces to fill the name to 15
                    ' characters, then the value. "Dinheiro" (8 characters) gets 7 trailing
                    ' spaces. A name longer than 15 characters gives Space a negative count, which
                    ' throws ArgumentException.
                    Dim espacosAntesForma As Integer = 15
                    Dim tamanhoForma As Integer = totalFiscal.FormaPagamento.Length
                    Dim espacosAposForma As Integer = 15I - tamanhoForma

                    Dim recuoData As Integer = 8


                    ' The fiscal entry and its indented date go out as two separate print calls.
                    ImprimirLinhaRelatorio(totalFiscal.IdDoc & Space(espacosAntesForma) & totalFiscal.FormaPagamento & Space(espacosAposForma) & totalFiscal.ValorAcumulado.ToString("0.00"), False)
                    ImprimirLinhaRelatorio(Space(recuoData) & totalFiscal.DataAcumulado, False)
                Next

                ' --------------------------------------------------------------------------
                ' ------------------- FIM OPERAÇÕES FISCAIS --------------------------------
                ' --------------------------------------------------------------------------


                ' --------------------------------------------------------------------------
                ' --------------- OPERAÇÕES NÃO FISCAIS --------------------------------
                ' --------------------------------------------------------------------------
                ImprimirLinhaRelatorio("------------------------------------------------")
                ImprimirLinhaRelatorio(vbCrLf & "Operações não fiscais: " & dataInicial.ToShortDateString() & " a " & dataFinal.ToShortDateString() & vbCrLf)
                ImprimirLinhaRelatorio("------------------------------------------------")

                ' The non-fiscal loop below iterates listaNaoFiscal in the same way as the fiscal
                ' loop iterates lista.
                Dim listaNaoFiscal As ArrayList = Nothing

                For Each totalNaoFiscal As Modelos.Dados.TotaisPorForma In listaNaoFiscal
                    dadosLista.Add(totalNaoFiscal.IdDoc, totalNaoFiscal.ValorAcumulado)

                    Dim espacosAntesForma As Integer = 15
                    Dim tamanhoForma As Integer = totalNaoFiscal.FormaPagamento.Length
                    Dim espacosAposForma As Integer = 15I - tamanhoForma

                    Dim recuoData As Integer = 8I

                    ' Unlike the fiscal loop, the value line and the date are joined with vbCrLf
                    ' and sent in a single call, with a trailing line break that adds a blank line
                    ' after each entry.
                    ImprimirLinhaRelatorio(totalNaoFiscal.IdDoc & Space(espacosAntesForma) & totalNaoFiscal.FormaPagamento & Space(espacosAposForma) & totalNaoFiscal.ValorAcumulado.ToString("0.00") & vbCrLf & Space(recuoData) & totalNaoFiscal.DataAcumulado & vbCrLf)
                Next

                ' ---------------------------------------------------------------------
                ' ------------ FIM OPERAÇÕES NÃO FISCAIS ------------------------------
                ' ---------------------------------------------------------------------

                ' ----------------------------------------------------------------------
                ' --------------------------- Somatório por dia -------------------------
                ' -----------------------------------------------------------------------
                ImprimirLinhaRelatorio("------------------------------------------------")
                ImprimirLinhaRelatorio(vbCrLf & "Totalizador por dia" & vbCrLf)
                ImprimirLinhaRelatorio("------------------------------------------------")
                ' Each line produced by dadosLista.LinhaAcumulada is printed in the order the
                ' collection yields it.
                For Each linhas As String In dadosLista.LinhaAcumulada
                    ImprimirLinhaRelatorio(linhas)
                Next


                ImprimirLinhaRelatorio("------------------------------------------------")
                ImprimirLinhaRelatorio(vbCrLf & "Totalizador no periodo: " & dataInicial.ToShortDateString() & " a " & dataFinal.ToShortDateString() & vbCrLf)

                ' The period total adds only the fiscal entries in lista. Non-fiscal values reach
                ' the per-day section through dadosLista but not this sum.
                Dim total As Decimal = 0
                For Each t As Modelos.Dados.TotaisPorForma In lista
                    total += t.ValorAcumulado
                Next

                ImprimirLinhaRelatorio(total.ToString("0.00") & vbCrLf)
                ' -----------------------------------------------------------------------

                FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
            Catch
                ' The report opened above is closed, so it does not block the next document.
                Dim status As String = Space(2)
                retorno = ECF_StatusRelatorioGerencial(status)
                If status.Contains("1") Then FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Date-range Memória Fiscal reading. Documento prints it on the printer. Any other mode
        ''' writes it to a file in PAF_PastaMemoriaFiscal and signs it. simples selects "S",
        ''' otherwise "C".
        ''' </summary>
        Public Sub EmitirMemoriaFiscal(ByVal dataInicial As Date, ByVal dataFinal As Date, ByVal simples As Boolean, ByVal modo As Tipos.ImpressaoMF) Implements [Interface].IECF.EmitirMemoriaFiscal
            If modo = Tipos.ImpressaoMF.Documento Then
                ' In "dd/MM/yyyy" the "/" is the current culture's date separator, so the DLL
                ' receives slashes only under cultures that use them.
                retorno = ECF_LeituraMemoriaFiscalDataMFD(dataInicial.ToString("dd/MM/yyyy"), dataFinal.ToString("dd/MM/yyyy"), IIf(simples, "S", "C").ToString)
                ProcessarRetorno(retorno)
            Else
                ' The DLL is pointed at the memory-fiscal folder first, because the serial reading
                ' writes retorno.txt there, and the rename below looks in that folder.
                retorno = ECF_Registry_Path(MireriaConfig.PAF_PastaMemoriaFiscal)
                ProcessarRetorno(retorno)

                retorno = ECF_LeituraMemoriaFiscalSerialDataMFD(dataInicial.ToString("dd/MM/yyyy"), dataFinal.ToString("dd/MM/yyyy"), IIf(simples, "S", "C").ToString)
                ProcessarRetorno(retorno)

                ' Built by concatenation with a backslash, like the mirror path in
                ' EmitirEspelhoMFD.
                Dim arquivoAnterior As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\retorno.txt"
                Dim novoArquivo As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"

                ' If retorno.txt is absent nothing is renamed or signed and no error is raised.
                ' When present, an older MEMORIAFISCAL.txt is deleted first, because File.Move
                ' fails if the target exists.
                If File.Exists(arquivoAnterior) Then
                    If File.Exists(novoArquivo) Then File.Delete(novoArquivo)
                    File.Move(arquivoAnterior, novoArquivo)
                    AssinaturaEAD.AssinarArquivo(novoArquivo, False)
                End If

            End If
        End Sub

        ''' <summary>
        ''' Same flow as the date overload, but the bounds are reduction counters sent as four
        ''' digits: 12 becomes "0012". The rename to MEMORIAFISCAL.txt and the signing happen only
        ''' in the file mode.
        ''' </summary>
        Public Sub EmitirMemoriaFiscal(ByVal crzInicial As Integer, ByVal crzFinal As Integer, ByVal simples As Boolean, ByVal modo As Tipos.ImpressaoMF) Implements [Interface].IECF.EmitirMemoriaFiscal
            If modo = Tipos.ImpressaoMF.Documento Then
                ' "S" or "C" is chosen by simples exactly as in the date overload.
                retorno = ECF_LeituraMemoriaFiscalReducaoMFD(crzInicial.ToString("0000"), crzFinal.ToString("0000"), IIf(simples, "S", "C").ToString)
                ProcessarRetorno(retorno)
            Else
                retorno = ECF_Registry_Path(MireriaConfig.PAF_PastaMemoriaFiscal)
                ProcessarRetorno(retorno)

                retorno = ECF_LeituraMemoriaFiscalSerialReducaoMFD(crzInicial.ToString("0000"), crzFinal.ToString("0000"), IIf(simples, "S", "C").ToString)
                ProcessarRetorno(retorno)

                Dim arquivoAnterior As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\retorno.txt"
                Dim novoArquivo As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"

                If File.Exists(arquivoAnterior) Then
                    If File.Exists(novoArquivo) Then File.Delete(novoArquivo)
                    File.Move(arquivoAnterior, novoArquivo)
                    AssinaturaEAD.AssinarArquivo(novoArquivo, False)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Prints a full month of Memória Fiscal when the month of the last reduction's movement
        ''' date differs from the printer clock's month. If the last Z belongs to March and the
        ''' printer reads April, the range runs from March 1 to March 31. DadosReducaoZ issues
        ''' several DLL queries before the comparison.
        ''' </summary>
        Public Sub EmitirMemoriaFiscalAutomatica() Implements [Interface].IECF.EmitirMemoriaFiscalAutomatica
            Dim ultimaRZ As Date = Me.DadosReducaoZ.DataMovimento
            Dim horaAtual As Date = Me.DataHoraAtual

            ' Only the month numbers are compared. The printed range always belongs to the last
            ' reduction's month, with Date.DaysInMonth giving 28, 29, 30 or 31 as the last day.
            If ultimaRZ.Month <> Me.DataHoraAtual.Month Then
                Dim dataInicial As New Date(ultimaRZ.Year, ultimaRZ.Month, 1)
                Dim dataFinal As New Date(ultimaRZ.Year, ultimaRZ.Month, Date.DaysInMonth(ultimaRZ.Year, ultimaRZ.Month))

                Me.EmitirMemoriaFiscal(dataInicial, dataFinal, False, Tipos.ImpressaoMF.Documento)
            End If
        End Sub

        ''' <summary>
        ''' Issues the Z reduction. Whether it is needed is decided by VerificarStatusFiscal, not
        ''' here.
        ''' </summary>
        Public Sub EmitirReducaoZ() Implements [Interface].IECF.EmitirReducaoZ
            retorno = ECF_FechamentoDoDia()
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' The amount is formatted with two decimals and any comma removed. Under a comma culture
        ''' 12.5 becomes "12,50" and then "1250"; under a dot culture it stays "12.50". The DLL
        ''' therefore receives different forms depending on the machine's culture.
        ''' </summary>
        Public Sub EmitirSangria(ByVal valor As Decimal, ByVal mensagem As String) Implements [Interface].IECF.EmitirSangria
            retorno = ECF_Sangria(valor.ToString("0.00").Replace(",", ""))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Produces SAIDAS_SIN.txt in PAF_PastaSintegra. Only the month and year of dataInicial
        ''' reach the DLL, as "00" and "0000" strings, and the final month and year fields are
        ''' empty. The company data come from Sessao.EmpresaLogada at the moment of the call.
        ''' </summary>
        Public Sub EmitirSintegra(ByVal dataInicial As Date, ByVal dataFinal As Date, Optional ByVal registro As Short = 0, Optional ByVal convenio As String = "1") Implements [Interface].IECF.EmitirSintegra
            Dim ano As String = dataInicial.Year.ToString("0000")
            Dim mes As String = dataInicial.Month.ToString("00")

            ' Text fields are cut to the lengths passed to ECF_ArquivoSintegra2004MFD: name and
            ' address to 50 characters, number to 5, complement to 30, district and city to 40,
            ' phone and fax to 20, contact to 40. UF and CEP go through uncut.
            retorno = ECF_ArquivoSintegra2004MFD(63, Path.Combine(MireriaConfig.PAF_PastaSintegra, "SAIDAS_SIN.txt"), mes, ano, _
                                                        "", "", _
                                                        Left(Sessao.EmpresaLogada.RazaoSocial, 50), _
                                                        Left(Sessao.EmpresaLogada.Endereco, 50), _
                                                        Left(Sessao.EmpresaLogada.Numero, 5), _
                                                        Left(Sessao.EmpresaLogada.Complemento, 30), _
                                                        Left(Sessao.EmpresaLogada.Bairro, 40), _
                                                        Left(Sessao.EmpresaLogada.Cidade, 40), _
                                                        Sessao.EmpresaLogada.UF, Sessao.EmpresaLogada.CEP, _
                                                        Left(Sessao.EmpresaLogada.Fone, 20), _
                                                        Left(Sessao.EmpresaLogada.Fax, 20), _
                                                        Left(Sessao.EmpresaLogada.Contato, 40))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' The payment form for the supply is the fixed text "Dinheiro", which must exist as a
        ''' programmed form in the printer. The amount is formatted as in EmitirSangria.
        ''' </summary>
        Public Sub EmitirSuprimento(ByVal valor As Decimal, ByVal mensagem As String) Implements [Interface].IECF.EmitirSuprimento
            retorno = ECF_Suprimento(valor.ToString("0.00").Replace(",", ""), "Dinheiro")
            ProcessarRetorno(retorno)
        End Sub

        Public Sub EfetuarDescontoAcrescimoItem(ByVal item As String, ByVal ad As Tipos.ItemTipoOperacao, ByVal vp As Tipos.ItemFormaOperacao, ByVal valor As Decimal) Implements [Interface].IECF.EfetuarDescontoAcrescimoItem
        End Sub

        ''' <summary>
        ''' Every exception from the close is swallowed. This lets VerificarEstado call it on a port
        ''' that was never opened and continue to AbrirPorta.
        ''' </summary>
        Public Sub FecharPorta() Implements [Interface].IECF.FecharPorta
            Try
                retorno = ECF_FechaPortaSerial()
                ProcessarRetorno(retorno)
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Gerencial and Vinculado each send their own close command. Any other TipoRelatorio value
        ''' sends nothing and returns without error.
        ''' </summary>
        Public Sub FecharRelatorio(ByVal tipo As Tipos.TipoRelatorio) Implements [Interface].IECF.FecharRelatorio
            If tipo = Tipos.TipoRelatorio.Gerencial Then
                retorno = ECF_FechaRelatorioGerencial()
                ProcessarRetorno(retorno)
            ElseIf tipo = Tipos.TipoRelatorio.Vinculado Then
                retorno = ECF_FechaComprovanteNaoFiscalVinculado()
                ProcessarRetorno(retorno)
            End If
        End Sub

        ''' <summary>
        ''' Each line, whichever report or receipt is open, goes through ECF_EnviarTextoCNF with the
        ''' text exactly as given. Embedded vbCrLf sequences reach the printer within the same call.
        ''' </summary>
        Public Sub ImprimirLinhaRelatorio(ByVal texto As String, Optional ByVal parteTexto As Boolean = True, Optional ByVal tipoDoc As Tipos.TipoRelatorio = Tipos.TipoRelatorio.Gerencial, Optional ByVal tipoFonteECF As Tipos.FonteECF.TipoFonte = Tipos.FonteECF.TipoFonte.Padrao) Implements [Interface].IECF.ImprimirLinhaRelatorio
            retorno = ECF_EnviarTextoCNF(texto)
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Records a non-fiscal receipt in four steps: open it with no customer data, record the
        ''' value on totalizer "03", register the payment with its free text, and close it with
        ''' ECF.STR_MSG_PADRAO. Any failure cancels the open document through the Catch.
        ''' </summary>
        Public Sub ImprimirRecebimentoNaoFiscal(ByVal totalizador As String, ByVal valor As Decimal, ByVal forma As String, ByVal textoLivre As String) Implements [Interface].IECF.ImprimirRecebimentoNaoFiscal
            Try

                ' --- Abrindo
                retorno = ECF_AbreRecebimentoNaoFiscalMFD("", "", "")
                ProcessarRetorno(retorno)

                ' --- Imprimindo total parcial;
                retorno = ECF_EfetuaRecebimentoNaoFiscalMFD("03", ((valor * 100).ToString("000000000000000000")))
                ' The value goes out in hundredths with 18 digits: 10.5 becomes 1050 and is sent
                ' as "000000000000001050". The index "03" is the totalizer that
                ' ConfigurarRelatorios names "Receb.Debitos".
                ProcessarRetorno(retorno)

                ' The payment amount uses the culture-formatted "0.00" form, unlike the hundredths
                ' string above. Both describe the same valor.
                retorno = ECF_EfetuaFormaPagamentoNaoFiscal(forma, valor.ToString("0.00"), textoLivre)
                ProcessarRetorno(retorno)

                ' --- Fechando o documento:
                retorno = ECF_FechaRecebimentoNaoFiscalMFD(ECF.STR_MSG_PADRAO)
                ' Closing is the last step, so any failure before it leaves a document open, which
                ' the Catch cancels.
                ProcessarRetorno(retorno)

            Catch ex As Exception
                ' On any failure the document is cancelled through ECF_CancelaCupom. retorno then
                ' holds the cancel's result, so if the cancel succeeds the original error is
                ' rethrown. If the cancel fails, its exception
                ' propagates.
                CancelarCupom()
                ProcessarRetorno(retorno)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Starts closing the coupon with both an increase and a discount, sent as amounts ("$")
        ''' with any comma removed. Under a comma culture a discount of 5.5 becomes "550" and a zero
        ''' increase becomes "000"; under a dot culture they stay "5.50" and "0.00".
        ''' </summary>
        Public Sub IniciarFechamento(ByVal desconto As Decimal, ByVal acrescimo As Decimal, Optional ByVal itensDescontoAcrescimo As List(Of PedidoItem) = Nothing) Implements [Interface].IECF.IniciarFechamento
            ' The "X" first argument is passed unchanged. The increase comes before the discount,
            ' matching the ValorAcrescimo and ValorDesconto order of the declaration.
            retorno = ECF_IniciaFechamentoCupomMFD("X", "$", acrescimo.ToString("0.00").Replace(",", ""), desconto.ToString("0.00").Replace(",", ""))
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Joins the footer lines into one text. Embedded CR LF pairs are removed from each line,
        ''' the line is cut to 48 characters, and a CR LF is appended. ["Obrigado", "Volte sempre"]
        ''' becomes "Obrigado" CR LF "Volte sempre" CR LF. An empty list sends an empty string.
        ''' </summary>
        Public Sub TerminarFechamento(ByVal msg As ArrayList, Optional ByVal cliente As Cliente = Nothing) Implements [Interface].IECF.TerminarFechamento
            Dim stMsg As String = String.Empty
            Dim linha As String
            ' Every element of msg must be a String for the For Each conversion to succeed.
            For Each linha In msg
                stMsg &= Left(linha.Replace(Chr(13) & Chr(10), ""), 48) & Chr(13) & Chr(10)
            Next

            retorno = ECF_TerminaFechamentoCupom(stMsg)
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Sells one item in two calls: first the long product description is sent, then the item
        ''' itself with code, short description, converted tax code, quantity and unit price. The
        ''' description call comes first so the item is not sold without it. The sale carries a zero
        ''' percentage discount.
        ''' </summary>
        Public Sub VenderItem(ByRef mercadoria As PedidoItem, ByVal quebraDecimal As Boolean) Implements [Interface].IECF.VenderItem
            ' quebraDecimal chooses the truncated quantity over the full one. IIf evaluates both
            ' properties and returns Object, which is converted to Decimal.
            Dim quantidade As Decimal = IIf(quebraDecimal, mercadoria.QuantidadeTruncada, mercadoria.Quantidade)
            ' Quantity is sent in thousandths with at least 7 digits: 1.5 becomes 1500, sent as
            ' "0001500". This matches the 3 decimal places passed to ECF_VendeItem.
            Dim strQuantidade As String = (quantidade * 1000).ToString("0000000")
            Dim strValor As String = (mercadoria.PrecoCupomFiscal * 1000).ToString("00000000")

            ' The item code comes from the first configured source that is non-empty and not
            ' "VAZIO": the reference when Vendas_ImprimirReferencia is set, otherwise the barcode
            ' when Vendas_ImprimirCodigoBarra is set. In every other case the code is
            ' MercadoriaID.
            Dim referencia As String
            If MireriaConfig.Vendas_ImprimirReferencia Then
                ' Under Option Compare Text, "vazio" in any case counts as empty. Or evaluates
                ' both sides, so a Nothing Referencia still reaches .Length.
                If mercadoria.Mercadoria.Referencia = "VAZIO" Or mercadoria.Mercadoria.Referencia.Length = 0 Then
                    referencia = mercadoria.MercadoriaID.ToString
                Else
                    referencia = mercadoria.Mercadoria.Referencia
                End If
            ElseIf MireriaConfig.Vendas_ImprimirCodigoBarra Then
                If mercadoria.Mercadoria.CodigoBarra = "VAZIO" Or mercadoria.Mercadoria.CodigoBarra.Length = 0 Then
                    referencia = mercadoria.MercadoriaID.ToString
                Else
                    referencia = mercadoria.Mercadoria.CodigoBarra
                End If
            Else
                referencia = mercadoria.MercadoriaID.ToString
            End If

            ' The full Mercadoria.Descricao goes here, while ECF_VendeItem below receives
            ' DescricaoItem. The two can differ.
            retorno = ECF_AumentaDescricaoItem(mercadoria.Mercadoria.Descricao)
            ProcessarRetorno(retorno)

            ' Unit price in thousandths with 8 digits: 2.99 becomes 2990, sent as "00002990". "F"
            ' and 3 accompany the quantity, and "%" with "0000" sends a zero discount.
            retorno = ECF_VendeItem(referencia, mercadoria.DescricaoItem, (ECF.ConverterAliquota(mercadoria.Mercadoria.AliquotaCodigo)), "F", strQuantidade, 3, strValor, "%", "0000")
            ProcessarRetorno(retorno)
        End Sub

        ''' <summary>
        ''' Reconnects and reapplies the library settings: closes and reopens the port, sends "0" to
        ''' the automatic-Z setting, the two application message lines, and "0","0" to the window
        ''' switch. The DLL results are stored in local calls and never passed to ProcessarRetorno.
        ''' </summary>
        Public Sub VerificarEstado() Implements [Interface].IECF.VerificarEstado
            ' Closing first ensures AbrirPorta starts from a clean connection. FecharPorta
            ' swallows the error when nothing was open.
            Me.FecharPorta()
            Me.AbrirPorta()

            Dim configAplLib As String

            configAplLib = "0"
            ECF_CfgRedZAutomatico(configAplLib)

            configAplLib = "APLICATIVO MIRERIA VERSAO " & Informacoes.Versao.TrimEnd()
            ECF_Registry_AplMensagem1(configAplLib)

            configAplLib = String.Format("CALRARIO {0}", MireriaConfig.TelefoneContatoAlrarel)
            ECF_Registry_AplMensagem2(configAplLib)

            configAplLib = "0"
            Dim configAplLib1 = "0"
            ECF_LigaDesligaJanelas(configAplLib, configAplLib1)
        End Sub

        ''' <summary>
        ''' Stores the remaining reductions in MireriaConfig.PAF_ReducoesRestantes, then derives
        ''' the fiscal situation from the open-day and pending-Z flags. Day closed with a Z pending
        ''' gives ReducaoZPendenteLimiteFiscal. Day open with no Z pending gives
        ''' ReducaoZPendenteEmVendas. Any other combination gives ReducaoZEmitida.
        ''' </summary>
        Public Function VerificarStatusFiscal() As SituacaoFiscal Implements [Interface].IECF.VerificarStatusFiscal
            ' The four-character buffer for the remaining reductions is read without a status
            ' check. The value is only parsed below.
            Dim qtdReducoesRestantes As String = Space(4)
            ECF_ReducoesRestantesMFD(qtdReducoesRestantes)

            Dim qtdZPendente As Integer
            ' TryParse accepts surrounding spaces, so "  12" gives 12. A blank or non-numeric
            ' buffer leaves 0, which is then stored in PAF_ReducoesRestantes.
            Integer.TryParse(qtdReducoesRestantes, qtdZPendente)

            MireriaConfig.PAF_ReducoesRestantes = qtdZPendente

            Dim zpendeStatus As String = Space(2)

            retorno = ECF_VerificaZPendente(zpendeStatus)
            ProcessarRetorno(retorno)

            Dim status As String = Space(2)
            retorno = ECF_VerificaDiaAberto(status)
            ProcessarRetorno(retorno)

            If status.Contains("0") And zpendeStatus.Contains("1") Then
                Return SituacaoFiscal.ReducaoZPendenteLimiteFiscal
            ElseIf status.Contains("1") And zpendeStatus.Contains("0") Then
                Return SituacaoFiscal.ReducaoZPendenteEmVendas
            Else
                Return SituacaoFiscal.ReducaoZEmitida
            End If

        End Function

        ''' <summary>
        ''' Asks the printer whether a fiscal coupon is open. A "1" anywhere in the two-character
        ''' status buffer means True.
        ''' </summary>
        Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements [Interface].IECF.VerificarStatusCupomFiscalAberto
            Dim status As String = Space(2)
            retorno = ECF_StatusCupomFiscal(status)
            ProcessarRetorno(retorno)

            If status.Contains("1") Then
                Return True
            Else
                Return False
            End If
        End Function

#End Region

#Region " Interface IECF_Informações "

        ''' <summary>
        ''' Returns the coupon counter exactly as the DLL wrote it into the six-character buffer,
        ''' without trimming or conversion. CDC, CRO, CRZ, GNF, GRG, NumeroCupom and VersaoSB follow
        ''' the same pattern with their own buffer sizes.
        ''' </summary>
        Public ReadOnly Property CCF() As String Implements [Interface].IECF_INFORMACOES.CCF
            Get
                Dim qtdCupons As String = Space(6)
                retorno = ECF_ContadorCupomFiscalMFD(qtdCupons)
                ProcessarRetorno(retorno)

                Return qtdCupons
            End Get
        End Property

        Public ReadOnly Property CDC() As String Implements [Interface].IECF_INFORMACOES.CDC
            Get
                Dim qtd As String = Space(4)
                retorno = ECF_ContadorComprovantesCreditoMFD(qtd)
                ProcessarRetorno(retorno)

                Return qtd
            End Get
        End Property

        ''' <summary>
        ''' Finds the code of a gerencial report by name. The DLL's list is read, its commas
        ''' removed, and 31 records of 21 characters scanned. Every match overwrites codigo, so the
        ''' last match wins. The code is the first four characters of the matching record. With no
        ''' match, or after any exception (logged through LogException.Main), the result is "0".
        ''' </summary>
        Public ReadOnly Property CER(ByVal nomeGerencial As String) As String
            Get
                Try
                    Dim str As String
                    Dim codigo As String = New String("0")
                    ' 659 characters are reserved, the size the existing "31 colunas * 21" note
                    ' refers to.
                    Dim lista As String = Space(659)

                    ' 31 colunas * 21 - 659
                    retorno = ECF_VerificaRelatorioGerencialMFD(lista)

                    ' Commas are removed before the status check, so the record boundaries below
                    ' refer to the comma-free text.
                    lista = lista.Replace(",", String.Empty)
                    ProcessarRetorno(retorno)
                    ' num takes the values 0, 21, 42, ... up to 630, one per record.
                    For num = 0 To 31 * 21 - 21 Step 21
                        str = lista.Substring(num, 21)
                        ' Contains is case-sensitive regardless of Option Compare Text, and any
                        ' record containing the name as a substring counts as a match.
                        If str.Contains(nomeGerencial) Then

                            codigo = str.Substring(0, 4)
                        End If
                    Next

                    Return codigo

                Catch ex As System.Exception
                    ' The exception is logged and swallowed, so callers cannot tell a failed query
                    ' from a name that was not found.
                    LogException.Main(ex, "", True)
                    Return 0
                End Try

            End Get
        End Property

        ''' <summary>
        ''' The 20-character buffer is trimmed, so the caller gets the CNPJ without padding.
        ''' InscricaoEstadualUsuario trims in the same way.
        ''' </summary>
        Public ReadOnly Property CNPJUsuario() As String Implements [Interface].IECF_INFORMACOES.CNPJUsuario
            Get
                Dim str As String = Space(20)
                retorno = ECF_CNPJMFD(str)
                ProcessarRetorno(retorno)

                Return str.Trim
            End Get
        End Property

        Public ReadOnly Property CRO() As String Implements [Interface].IECF_INFORMACOES.CRO
            Get
                Dim str As String = Space(4)
                retorno = ECF_NumeroIntervencoes(str)
                ProcessarRetorno(retorno)

                Return str
            End Get
        End Property

        ''' <summary>
        ''' Returns the reduction counter in its raw four-character form. DadosReducaoZ and
        ''' VendaBrutaDiariaAnterior pass this property straight back to ECF_DadosReducaoMFD, so
        ''' each use issues a new DLL query.
        ''' </summary>
        Public ReadOnly Property CRZ() As String Implements [Interface].IECF_INFORMACOES.CRZ
            Get
                Dim str As String = Space(4)
                retorno = ECF_NumeroReducoes(str)
                ProcessarRetorno(retorno)

                Return str
            End Get
        End Property

        ''' <summary>
        ''' Builds a ReducaoZ from several DLL queries: the comma-separated data of the last
        ''' reduction, its emission date and time, its movement date, the counter through CRZ, and
        ''' the detailed reduction data for the non-fiscal total. Positions in the comma-separated
        ''' lists are fixed: 16 and 35 hold values and tax codes, 17 to 22 the fixed tax groups, 23
        ''' to 28 discounts, increases and cancellations, and 39 in the second list the non-fiscal
        ''' operations.
        ''' </summary>
        Public ReadOnly Property DadosReducaoZ() As ReducaoZ Implements [Interface].IECF_INFORMACOES.DadosReducaoZ
            Get
                ' The DLL writes the last reduction's fields, separated by commas, into this
                ' 1278-character buffer.
                Dim str As String = Space(1278)
                retorno = ECF_DadosUltimaReducaoMFD(str)
                ProcessarRetorno(retorno)

                Dim dataHoraReducao As String = Space(6)
                Dim horaReducao As String = Space(6)

                ' The date comes back as ddMMyy and the time as HHmmss, each in six characters.
                retorno = ECF_DataHoraReducao(dataHoraReducao, horaReducao)
                ProcessarRetorno(retorno)

                ' Data de emissao // Hora de emissao
                Dim lHora As Short = Left(horaReducao, 2)
                ' Each two-character piece is converted implicitly to Short. For a time of
                ' "143005" the pieces are 14, 30 and 5.
                Dim mHora As Short = horaReducao.Substring(2, 2)
                Dim sHora As Short = Right(horaReducao, 2)

                Dim dDia As Short = Left(dataHoraReducao, 2)
                Dim dMes As Short = dataHoraReducao.Substring(2, 2)
                ' The year is taken as 2000 plus the two digits, so only years from 2000 to 2099
                ' can come out.
                Dim dAno As Short = CShort(2000 + Convert.ToInt16(Right(dataHoraReducao, 2)))

                Dim dataEmissao As Date = New Date(dAno, dMes, dDia, lHora, mHora, sHora)

                ' Data de movimento
                Dim sDataMovimento As String = Space(6)

                ' The movement date is fetched separately and parsed the same way, day, month and
                ' two-digit year plus 2000.
                retorno = ECF_DataMovimentoUltimaReducaoMFD(sDataMovimento)
                ProcessarRetorno(retorno)

                dDia = Left(sDataMovimento, 2)
                dMes = sDataMovimento.Substring(2, 2)
                dAno = CShort(2000 + Convert.ToInt16(Right(sDataMovimento, 2)))

                Dim movimentoRz As Date = New Date(dAno, dMes, dDia)

                ' Split leaves the buffer's trailing spaces in the last field. The indexes used
                ' below stay well before it.
                Dim cRetorno() As String = Split(str, ",")

                ' Data de emissao // Hora de emissao
                Dim rz As New ReducaoZ
                ' DataEmissao and HoraEmissao get the same DateTime. The caller reads the date
                ' part of one and the time part of the other.
                rz.DataEmissao = dataEmissao
                rz.HoraEmissao = dataEmissao
                rz.DataMovimento = movimentoRz
                rz.CRZ = Me.CRZ

                ' Inicializando posição dos tributos
                Dim pTributos As String = cRetorno(35)
                ' Field 35 holds four-character tax codes and field 16 holds 16-character values
                ' in the same order, so the n-th code pairs with the n-th value block.
                Dim pValores As String = cRetorno(16)

                Dim pValor As Integer = 0
                Dim count As Integer = 1

                Dim rzt As ReducaoZTributos
                ' cont runs 0, 4, ..., 120, which is at most 31 code slots. Indice counts up from
                ' 1 in slot order, including the slot that ends the loop.
                For cont As Integer = 0 To 30 * 4 Step 4
                    rzt = New ReducaoZTributos
                    ' The code is prefixed with "T". A slot "1800" becomes "T1800" and "0000"
                    ' becomes "T0000", which stops the loop.
                    rzt.Tipo = "T" & pTributos.Substring(cont, 4).Trim
                    rzt.Indice = count
                    count += 1

                    If rzt.Tipo = String.Empty Or rzt.Tipo = "T0000" Then
                        Exit For
                    End If

                    ' Values are taken 16 characters at a time from field 16. After two taxes
                    ' pValor is 32, the start of the third value.
                    rzt.Valor = pValores.Substring(pValor, 16)
                    pValor += 16
                    rz.Tributos.Add(rzt)
                Next

                ' After the variable taxes come six fixed groups with their own Indice 1 to 6: I,
                ' N, F from fields 17 to 19 and IS, NS, FS from fields 20 to 22. Their values stay
                ' as strings.
                rzt = New ReducaoZTributos
                rzt.Tipo = "I"
                rzt.Indice = 1
                rzt.Valor = cRetorno(17)
                rz.Tributos.Add(rzt)

                rzt = New ReducaoZTributos
                rzt.Tipo = "N"
                rzt.Indice = 2
                rzt.Valor = cRetorno(18)
                rz.Tributos.Add(rzt)

                rzt = New ReducaoZTributos
                rzt.Tipo = "F"
                rzt.Indice = 3
                rzt.Valor = cRetorno(19)
                rz.Tributos.Add(rzt)

                rzt = New ReducaoZTributos
                rzt.Tipo = "IS"
                rzt.Indice = 4
                rzt.Valor = cRetorno(20)
                rz.Tributos.Add(rzt)

                rzt = New ReducaoZTributos
                rzt.Tipo = "NS"
                rzt.Indice = 5
                rzt.Valor = cRetorno(21)
                rz.Tributos.Add(rzt)

                rzt = New ReducaoZTributos
                rzt.Tipo = "FS"
                rzt.Indice = 6
                rzt.Valor = cRetorno(22)
                rz.Tributos.Add(rzt)

                ' Fields 23 to 28 are converted with CDec under the current culture, so the DLL's
                ' number format must match the machine's decimal separator.
                Dim dscICMS As String = cRetorno(23)
                rz.DescontoICMS = CDec(dscICMS)

                Dim dscISSQN As String = cRetorno(24)
                rz.DescontoISSQN = CDec(dscISSQN)

                Dim acrICMS As String = cRetorno(25)
                rz.AcrescimoICMS = CDec(acrICMS)

                Dim acrISSQN As String = cRetorno(26)
                rz.AcrescimoISSQN = CDec(acrISSQN)

                Dim CancelamentoICMS As String = cRetorno(27)
                rz.CancelamentoICMS = CDec(CancelamentoICMS)

                Dim CancelamentoISSQN As String = cRetorno(28)
                rz.CancelamentoISSQN = CDec(CancelamentoISSQN)

                ' A second buffer of 2600 characters holds the detailed data for the reduction
                ' number given by CRZ.
                str = Space(2600)
                retorno = ECF_DadosReducaoMFD(CRZ, str)
                ProcessarRetorno(retorno)

                cRetorno = Split(str, ",")

                ' Field 39 of the detailed data is stored as the non-fiscal total without any
                ' division, unlike VendaBrutaDiariaAnterior, which divides field 40 by 100.
                Dim operNaoFiscal As Decimal = Convert.ToDecimal(cRetorno(39))
                rz.OperacoesNaoFiscais = operNaoFiscal

                Return rz
            End Get
        End Property

        ''' <summary>
        ''' Date and time of the last document. The 12-character buffer holds ddMMyy followed by
        ''' HHmmss, which are split and parsed like the reduction dates, with the year as 2000 plus
        ''' two digits.
        ''' </summary>
        Public ReadOnly Property DataEmissaoRodape() As Date Implements [Interface].IECF_INFORMACOES.DataEmissaoRodape
            Get
                Dim b As String = Space(12)
                retorno = ECF_DataHoraUltimoDocumentoMFD(b)
                ProcessarRetorno(retorno)

                ' Left and Right split the buffer into its two halves. Characters 7 to 12 are the
                ' time.
                Dim sdata As String = Left(b, 6)
                Dim shora As String = Right(b, 6)

                ' Data
                Dim mDia As Short = Left(sdata, 2)
                Dim mMes As Short = sdata.Substring(2, 2)
                Dim mAno As Integer = 2000 + CInt(Right(sdata, 2))

                ' Hora
                Dim lHora As Short = Left(shora, 2)
                Dim mHora As Short = shora.Substring(2, 2)
                Dim segHora As Short = Right(shora, 2)

                ' A non-numeric piece fails the implicit conversion, and an impossible value fails
                ' in the DateTime constructor.
                Return New DateTime(mAno, mMes, mDia, lHora, mHora, segHora)
            End Get
        End Property

        ''' <summary>
        ''' Same parsing as the emission part of DadosReducaoZ, without the other queries.
        ''' HoraEmissaoZ returns this same value.
        ''' </summary>
        Public ReadOnly Property DataEmissaoZ() As Date Implements [Interface].IECF_INFORMACOES.DataEmissaoZ
            Get
                Dim dataHoraReducao As String = Space(6)
                Dim horaReducao As String = Space(6)

                retorno = ECF_DataHoraReducao(dataHoraReducao, horaReducao)
                ProcessarRetorno(retorno)

                Dim lHora As Short = Left(horaReducao, 2)
                Dim mHora As Short = horaReducao.Substring(2, 2)
                Dim sHora As Short = Right(horaReducao, 2)

                Dim dDia As Short = Left(dataHoraReducao, 2)
                Dim dMes As Short = dataHoraReducao.Substring(2, 2)
                Dim dAno As Short = CShort(2000 + Convert.ToInt16(Right(dataHoraReducao, 2)))

                Return New Date(dAno, dMes, dDia, lHora, mHora, sHora)

            End Get
        End Property

        ''' <summary>
        ''' Reads the printer's clock rather than the computer's, as ddMMyy and HHmmss, so dates in
        ''' EmitirMemoriaFiscalAutomatica follow the printer.
        ''' </summary>
        Public ReadOnly Property DataHoraAtual() As Date Implements [Interface].IECF_INFORMACOES.DataHoraAtual
            Get
                ' DATAS ...
                Dim sdata As String = Space(6)
                Dim shora As String = Space(6)
                retorno = ECF_DataHoraImpressora(sdata, shora)
                ProcessarRetorno(retorno)

                ' Data
                Dim mDia As Short = Left(sdata, 2)
                Dim mMes As Short = sdata.Substring(2, 2)
                Dim mAno As Integer = 2000 + CInt(Right(sdata, 2))

                ' Hora
                Dim lHora As Short = Left(shora, 2)
                Dim mHora As Short = shora.Substring(2, 2)
                Dim segHora As Short = Right(shora, 2)

                Return New DateTime(mAno, mMes, mDia, lHora, mHora, segHora)
            End Get
        End Property

        ''' <summary>
        ''' dataHoraSWBasico is parsed with the current culture's date rules.
        ''' </summary>
        Public ReadOnly Property DataInstalacaoSB() As Date Implements [Interface].IECF_INFORMACOES.DataInstalacaoSB
            Get
                Dim dataHoraUsuario As String = Space(20)
                Dim dataHoraSWBasico As String = Space(20)
                Dim letraMFAdicional As String = Space(5)

                retorno = ECF_DataHoraGravacaoUsuarioSWBasicoMFAdicional(dataHoraUsuario, dataHoraSWBasico, letraMFAdicional)
                ProcessarRetorno(retorno)

                Return Convert.ToDateTime(dataHoraSWBasico)
            End Get
        End Property

        ''' <summary>
        ''' The movement date of the current day comes back as ddMMyy and is converted to a Date
        ''' with no time part, year 2000 plus two digits.
        ''' </summary>
        Public ReadOnly Property DataMovimento() As Date Implements [Interface].IECF_INFORMACOES.DataMovimento
            Get
                Dim sdata As String = Space(6)
                retorno = ECF_DataMovimento(sdata)
                ProcessarRetorno(retorno)

                ' Data de movimento
                Dim mDia As Short = Left(sdata, 2)
                Dim mMes As Short = sdata.Substring(2, 2)
                Dim mAno As Integer = 2000 + CInt(Right(sdata, 2))

                Return New Date(mAno, mMes, mDia)
            End Get
        End Property

        ''' <summary>
        ''' Parses the last reduction's movement date as ddMMyy. Unlike DataMovimento, the DLL
        ''' status in retorno is not passed to ProcessarRetorno here.
        ''' </summary>
        Public ReadOnly Property DataMovimentoRZ() As Date Implements [Interface].IECF_INFORMACOES.DataMovimentoRZ
            Get
                Dim sDataMovimento As String = Space(6)

                retorno = ECF_DataMovimentoUltimaReducaoMFD(sDataMovimento)

                Dim dDia As Short = Left(sDataMovimento, 2)
                Dim dMes As Short = sDataMovimento.Substring(2, 2)
                Dim dAno As Short = CShort(2000 + Convert.ToInt16(Right(sDataMovimento, 2)))

                Return New Date(dAno, dMes, dDia)
            End Get
        End Property

        Public ReadOnly Property GNF() As String Implements [Interface].IECF_INFORMACOES.GNF
            Get
                Dim str As String = Space(6)
                retorno = ECF_NumeroOperacoesNaoFiscais(str)
                ProcessarRetorno(retorno)

                Return str
            End Get
        End Property

        ''' <summary>
        ''' The 18-digit buffer is in hundredths: "000000000000012345" becomes 123.45.
        ''' Convert.ToDecimal accepts the surrounding spaces, but a blank buffer throws
        ''' FormatException.
        ''' </summary>
        Public ReadOnly Property GrandeTotal() As Decimal Implements [Interface].IECF_INFORMACOES.GrandeTotal
            Get
                Dim str As String = Space(18)
                retorno = ECF_GrandeTotal(str)
                ProcessarRetorno(retorno)

                ' Dividing by 100 moves the last two digits to the decimals. VendaBrutaDiariaAtual
                ' and VendaBrutaDiariaAnterior do the same.
                Return (Convert.ToDecimal(str) / 100)
            End Get
        End Property

        Public ReadOnly Property GRG() As String Implements [Interface].IECF_INFORMACOES.GRG
            Get
                Dim str As String = Space(6)
                retorno = ECF_ContadorRelatoriosGerenciaisMFD(str)
                ProcessarRetorno(retorno)

                Return str
            End Get
        End Property

        ''' <summary>
        ''' Returns the whole DateTime from DataEmissaoRodape. Callers take the time part, and each
        ''' read triggers a new DLL query.
        ''' </summary>
        Public ReadOnly Property HoraEmissaoRodape() As Date Implements [Interface].IECF_INFORMACOES.HoraEmissaoRodape
            Get
                Return Me.DataEmissaoRodape
            End Get
        End Property

        Public ReadOnly Property HoraEmissaoZ() As Date Implements [Interface].IECF_INFORMACOES.HoraEmissaoZ
            Get
                Return Me.DataEmissaoZ
            End Get
        End Property

        Public ReadOnly Property HoraInstalacaoSB() As Date Implements [Interface].IECF_INFORMACOES.HoraInstalacaoSB
            Get
                Return Me.DataInstalacaoSB
            End Get
        End Property

        ''' <summary>
        ''' Maps the printer's rounding flag to a character: a "0" in the one-character buffer gives
        ''' 'A', anything else gives 'T'.
        ''' </summary>
        Public ReadOnly Property IAT() As Char Implements [Interface].IECF_INFORMACOES.IAT
            Get
                Dim status As String = Space(1)
                retorno = ECF_VerificaTruncamento(status)
                ProcessarRetorno(retorno)

                If status.Contains("0") Then
                    Return "A"c
                Else
                    Return "T"c
                End If
            End Get
        End Property

        Public ReadOnly Property InscricaoEstadualUsuario() As String Implements [Interface].IECF_INFORMACOES.InscricaoEstadualUsuario
            Get
                Dim str As String = Space(20)
                retorno = ECF_InscricaoEstadualMFD(str)
                ProcessarRetorno(retorno)

                Return str.Trim
            End Get
        End Property

        Public ReadOnly Property InscricaoMunicipal() As String Implements [Interface].IECF_INFORMACOES.InscricaoMunicipal
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' MarcaECF, ModeloECF and TipoECF issue the same DLL call and each return one of its three
        ''' buffers, untrimmed at 15, 20 and 7 characters.
        ''' </summary>
        Public ReadOnly Property MarcaECF() As String Implements [Interface].IECF_INFORMACOES.MarcaECF
            Get
                Dim marca As String = Space(15)
                Dim modelo As String = Space(20)
                Dim tipo As String = Space(7)

                retorno = ECF_MarcaModeloTipoImpressoraMFD(marca, modelo, tipo)
                ProcessarRetorno(retorno)

                Return marca
            End Get
        End Property

        Public ReadOnly Property MFAdicional() As String Implements [Interface].IECF_INFORMACOES.MFAdicional
            Get
                Dim dataHoraUsuario As String = Space(20)
                Dim dataHoraSWBasico As String = Space(20)
                Dim letraMFAdicional As String = Space(5)

                retorno = ECF_DataHoraGravacaoUsuarioSWBasicoMFAdicional(dataHoraUsuario, dataHoraSWBasico, letraMFAdicional)
                ProcessarRetorno(retorno)

                Return letraMFAdicional
            End Get
        End Property

        Public ReadOnly Property ModeloECF() As String Implements [Interface].IECF_INFORMACOES.ModeloECF
            Get
                Dim marca As String = Space(15)
                Dim modelo As String = Space(20)
                Dim tipo As String = Space(7)

                retorno = ECF_MarcaModeloTipoImpressoraMFD(marca, modelo, tipo)
                ProcessarRetorno(retorno)

                Return modelo
            End Get
        End Property

        Public ReadOnly Property NumeroCupom() As String Implements [Interface].IECF_INFORMACOES.NumeroCupom
            Get
                Dim str As String = Space(6)
                retorno = ECF_NumeroCupom(str)
                ProcessarRetorno(retorno)

                Return str
            End Get
        End Property

        ''' <summary>
        ''' NumeroCupomFiscal and NumeroCupomReducao both return NumeroCupom, so they always give
        ''' the same counter.
        ''' </summary>
        Public ReadOnly Property NumeroCupomFiscal() As String Implements [Interface].IECF_INFORMACOES.NumeroCupomFiscal
            Get
                Return NumeroCupom()
            End Get
        End Property

        Public ReadOnly Property NumeroCupomReducao() As String Implements [Interface].IECF_INFORMACOES.NumeroCupomReducao
            Get
                Return NumeroCupom()
            End Get
        End Property

        Public ReadOnly Property NumeroFabricacao() As String Implements [Interface].IECF_INFORMACOES.NumeroFabricacao
            Get
                Dim numSerie As String = Space(20)
                retorno = ECF_NumeroSerieMFD(numSerie)
                ProcessarRetorno(retorno)

                Return numSerie
            End Get
        End Property

        ''' <summary>
        ''' The four-character number is converted with CInt. Surrounding spaces are accepted, but a
        ''' blank buffer throws. NumeroUsuario converts its substitution counter the same way.
        ''' </summary>
        Public ReadOnly Property NumeroSequencial() As Integer Implements [Interface].IECF_INFORMACOES.NumeroSequencial
            Get
                Dim str As String = Space(4)
                retorno = ECF_NumeroCaixa(str)
                ProcessarRetorno(retorno)

                Return CInt(str)
            End Get
        End Property

        Public ReadOnly Property NumeroUsuario() As Integer Implements [Interface].IECF_INFORMACOES.NumeroUsuario
            Get
                Dim str As String = Space(4)
                retorno = ECF_NumeroSubstituicoesProprietario(str)
                ProcessarRetorno(retorno)

                Return CInt(str)
            End Get
        End Property

        Public ReadOnly Property SubTotalCupomFiscal() As Decimal Implements [Interface].IECF_INFORMACOES.SubTotalCupomFiscal
            Get
                Dim total As Decimal = 0

                Return total
            End Get

        End Property

        Public ReadOnly Property TipoECF() As String Implements [Interface].IECF_INFORMACOES.TipoECF
            Get
                Dim marca As String = Space(15)
                Dim modelo As String = Space(20)
                Dim tipo As String = Space(7)

                retorno = ECF_MarcaModeloTipoImpressoraMFD(marca, modelo, tipo)
                ProcessarRetorno(retorno)

                Return tipo
            End Get
        End Property

        ''' <summary>
        ''' Reads the detailed data of the reduction whose number CRZ returns now, and takes field
        ''' 40 in hundredths: "000000000001050" becomes 10.50.
        ''' </summary>
        Public ReadOnly Property VendaBrutaDiariaAnterior() As Decimal Implements [Interface].IECF_INFORMACOES.VendaBrutaDiariaAnterior
            Get
                Dim str As String = Space(2600)
                retorno = ECF_DadosReducaoMFD(CRZ, str)
                ProcessarRetorno(retorno)

                ' Split by commas, same layout as the second list in DadosReducaoZ, where field 39
                ' holds the non-fiscal total.
                Dim cRetorno() As String = Split(str, ",")

                ' Pegando o valor da venda Bruta na posição 41
                Return (Convert.ToDecimal(cRetorno(40)) / 100)
            End Get
        End Property

        ''' <summary>
        ''' Current gross sales, 18 digits in hundredths, converted as in GrandeTotal.
        ''' </summary>
        Public ReadOnly Property VendaBrutaDiariaAtual() As Decimal Implements [Interface].IECF_INFORMACOES.VendaBrutaDiariaAtual
            Get
                Dim str As String = Space(18)
                retorno = ECF_VendaBruta(str)
                ProcessarRetorno(retorno)

                Return (Convert.ToDecimal(str) / 100)
            End Get
        End Property

        Public ReadOnly Property VersaoSB() As String Implements [Interface].IECF_INFORMACOES.VersaoSB
            Get
                Dim str As String = Space(6)

                retorno = ECF_VersaoFirmwareMFD(str)
                ProcessarRetorno(retorno)

                Return str
            End Get
        End Property

#End Region
        ''' <summary>
        ''' Programs a new tax rate unless the printer already lists it. The rate becomes four
        ''' digits in hundredths: 18 gives "1800" and 7.5 gives "0750". A rate found in the
        ''' printer's comma-separated list throws before programming. The vinculo is 1 for "ISS",
        ''' compared case-insensitively under Option Compare Text, and 0 otherwise.
        ''' </summary>
        Public Sub CadastrarAliquota(ByVal icmsIss As String, ByVal valor As Decimal) Implements [Interface].IECF.CadastrarAliquota
            Dim lista As String = Space(79)

            ' The DLL fills a 79-character buffer with the programmed rates separated by commas.
            ' Its result is not checked, so a failed read leaves the buffer blank and no rate
            ' matches.
            ECF_RetornoAliquotas(lista)

            ' Each element is compared whole, so padding left around a value would prevent a
            ' match.
            Dim aliquotas() As String = lista.Split(","c)

            ' Indicar 1 caso a alíquota seja de ISS, senão 0.
            Dim vinculo As Integer
            ' "iss" or "Iss" also selects 1 because of Option Compare Text.
            If icmsIss = "ISS" Then
                vinculo = 1
            Else
                vinculo = 0
            End If

            ' Normalizar alíquota
            Dim aliquota As String = (valor * 100).ToString("0000").Replace(",", String.Empty).PadLeft(4, "0"c)

            ' Se a alíquota estiver na lista, não
            ' será possível cadastra-la novamente.
            If aliquotas.ToList().Exists(Function(x) x = aliquota) Then
                ' The lambda's string comparison also follows Option Compare Text. Since rates are
                ' digits only, this does not change the outcome.
                Throw New System.Exception("Aliquota já cadastrada")
            End If

            ' The rate is sent as the four-digit string with its vinculo. The DLL result is not
            ' passed to ProcessarRetorno, so a rejection is not raised here.
            ECF_ProgramaAliquota(aliquota, vinculo)

        End Sub
    End Class

End Namespace

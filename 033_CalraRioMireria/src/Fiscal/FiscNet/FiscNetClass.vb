Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Fiscal.ECF
Imports CalraRio.Mireria.Fiscal.Interface
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Modelos.Dados
Imports CalraRio.Mireria.Modelos.PAF
Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports CalraRio.Mireria.Util.EAD
Imports CalraRio.Mireria.Fiscal.Util
Imports DataManager_Modelo_Cliente = Mireria.DataManager.Modelo.Cliente
Imports DataManager_Modelo_PedidoItem = Mireria.DataManager.Modelo.PedidoItem

Namespace Fiscal.FiscNet
''' <summary>
''' IECF driver over a single DLLG2 channel held in DLLG2Handle. Each command clears the channel,
''' adds named parameters, executes, then checks the device error code. Calls on one instance must
''' not overlap, since they share the handle, ValorRetorno, CodErro and the channel's parameter
''' list.
''' </summary>
Public Class FiscNetClass
    Implements IECF, IECF_INFORMACOES

#Region "Variaveis"

    'Declaração da biblioteca
    Private Enum TipoCampo
        ''' <summary>
        ''' These ordinals are local only; GetTipoCampo converts them, so renumbering this enum does
        ''' not change what the device receives.
        ''' </summary>
        Indicador = 0
        Data = 1
        Hora = 2
        Inteiro = 3
        Longo = 4
        InteiroSemSinal = 5
        LongSemSinal = 6
        Monetario = 7
        Texto = 8
    End Enum

    'RETORNOS
    Private iRet As Integer
    ''' <summary>
    ''' Holds the channel from DLLG2_IniciaDriver and is passed to every DLLG2 call. It is 0 until
    ''' AbrirPorta or VerificarEstado sets it, and those methods treat a negative value as failure.
    ''' </summary>
    Private DLLG2Handle As Integer
    Private CodErro As Integer
    Private NomeErro As String
    Private Circunstancia As String
    Private ValorRetorno As String

    'MENSAGEM DE ERRO PERSONALIZADA PARA LEITURA DO ESPELHO
    Private Const COMANDOEXECUTADO As String = "Arquivo ATO COTEPE 17/04 gerado com sucesso."
    Private Const ERRO_EMITELEITURAX As String = "Erro ao executar comando EmiteLeituraX."
    Private Const ERRO_EMITELEITURAMF As String = "Erro ao executar comando EmiteLeituraMF."
    Private Const ERRO_EMITELEITURAMFD As String = "Erro ao executar comando EmiteLeituraFitaDetalhe."
    Private Const ERRO_CMDINEXISTENTE As String = "Comando Inexistente."
    Private Const ERRO_DADOSIMPRESSAO As String = "Erro ao obter dados de impressão."
    Private Const ERRO_ACESSARARQUIVO As String = "Erro ao acessar o arquivo."
    Private Const ERRO_DATAINVALIDA As String = "Erro ao executar comando.Data inválida."
    Private Const ERRO_NAOEXISTEREDUCAO As String = "Não existe redução executada na data informada."
    Private Const ERRO_MODELOINVALIDO As String = "Modelo não permitido."
    Private Const ERRO_COMANDOINVALIDO As String = "Comando inválido."
    Private Const ERRO_DLLNAOENCONTRADA As String = "Biblioteca não foi encontrada."
    Private Const ERRO_SEMSINALCTS As String = "Sem Sinal de CTS."
    Private Const ERRO_DEFAULT As String = "Erro Desconhecido."

    'TIMEOUTS
    Const TIMEOUT_PADRAO As Integer = 10         '10 SEGUNDOS
    Const TIMEOUT_LEITURAX As Integer = 30       '30 SEGUNDOS
    Const TIMEOUT_REDUCAOZ As Integer = 80       '80 SEGUNDOS
    Const TIMEOUT_LEIMPRESSAO As Integer = 120   '120 SEGUNDOS
    Const TIMEOUT_LEITURAMF As Integer = 180     '3 MINUTOS
    Const TIMEOUT_LEITURAMFD As Integer = 180    '3 MINUTOS

#End Region

#Region "Declarações de Funções DLLG2"

#Region "Get"

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_Versao", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_Versao(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef Versao As String, TamVersao As Integer) As String
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_IniciaDriver", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_IniciaDriver(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef Porta As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Paridade As String) As Integer
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_EncerraDriver", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_EncerraDriver(CanalSerial As Integer) As Integer
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ConfiguraDriver", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ConfiguraDriver(CanalSerial As Integer, Velocidade As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Paridade As String) As Integer
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ObtemNomeLog", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ObtemNomeLog(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef NomeArquivo As String, BytesRetorno As Integer) As String
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_LeTimeout", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_LeTimeout(CanalSerial As Integer) As Integer
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ListaParams", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ListaParams(CanalSerial As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef NomeParam As String, TamListaParams As Integer) As String
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ExecutaComando", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ExecutaComando(CanalSerial As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Comando As String) As Integer
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ObtemCodErro", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ObtemCodErro(CanalSerial As Integer) As Integer
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ObtemNomeErro", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ObtemNomeErro(CanalSerial As Integer, ByVal NomeErro As String, TamanhoNomeErro As Integer) As String
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ObtemCircunstancia", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ObtemCircunstancia(CanalSerial As Integer, ByVal Circunstancia As String, TamanhoNomeErro As Integer) As String
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_ObtemRetornos", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_ObtemRetornos(CanalSerial As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Retornos As String, TamRetornos As Integer) As String
    End Function

    ''' <summary>
    ''' VBByRefStr strings are passed by reference so the DLL can write back into them. Callers
    ''' preallocate the buffer with Space(n) and pass the same n as the size argument, e.g.
    ''' Space(50) with 50.
    ''' </summary>
    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_Retorno", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLG2_Retorno(CanalSerial As Integer, Indice As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef NomeRetorno As String, TamNomeRetorno As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef ValorRetorno As String, TamValorRetorno As Integer) As Integer
    End Function

    <DllImport("DLLG2.dll", EntryPoint:="DadosUltimaReducaoZ", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DadosUltimaReducaoZ() As String
    End Function

#End Region

#Region "Set"

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_DefineTimeout", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Sub DLLG2_DefineTimeout(CanalSerial As Integer, Timeout As Integer)
    End Sub

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_AdicionaParam", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Sub DLLG2_AdicionaParam(CanalSerial As Integer, ByVal NomeParam As String, ByVal ValorParam As String, TipoParam As Integer)
    End Sub

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_SetaArquivoLog", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Sub DLLG2_SetaArquivoLog(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef NomeArquivo As String)
    End Sub

    <DllImport("DLLG2.dll", EntryPoint:="DLLG2_LimpaParams", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Sub DLLG2_LimpaParams(CanalSerial As Integer)
    End Sub

#End Region

#End Region

    <DllImport("Leitura.dll", EntryPoint:="DLLReadLeMemorias", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function DLLReadLeMemorias(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef Porta As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Arquivo As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef SerieECF As String, AguardaConcluirLeitura As Char) As Integer
    End Function

    <DllImport("Leitura.dll", EntryPoint:="DLLVersao", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Sub DLLVersao(<MarshalAs(UnmanagedType.AnsiBStr)> ByRef Versao As String)
    End Sub

    <DllImport("Leitura.dll", EntryPoint:="DLLReadDefineBaudRate", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Sub DLLReadDefineBaudRate(VelocidadePorta As Long)
    End Sub

    <DllImport("Alrarel.Fiscal.FiscNet.dll", EntryPoint:="GerarArquivoCotepe", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function GerarArquivoCotepe(parametro1 As Integer, parametro2 As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef tipo As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef dataInicial As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef dataFinal As String) As Integer
    End Function

    Function GeraArquivoCotepeNew() As Integer
        Try

            Dim ValidarSerieECF As String = MireriaConfig.PAF_ECF_NumeroSerie.ToString
            Dim DadosPorta As String = "COM" & MireriaConfig.TEF_PortaImpressora

            ' Chamada da função DLL que lê o ECF
            DLLReadDefineBaudRate(9600)
            Dim retorno As Integer = DLLReadLeMemorias(DadosPorta, "D:\ALRAREL\memoria.tdm", ValidarSerieECF, "0"c)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Funções Básicas do ECF"

    Public Sub AbrirCupomFiscal() Implements IECF.AbrirCupomFiscal
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        If DLLG2_ExecutaComando(DLLG2Handle, "AbreCupomFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' cliente is not sent here; the customer is identified in TerminarFechamento.
    ''' </summary>
    Public Sub AbrirCupomFiscal(cliente As DataManager_Modelo_Cliente) Implements IECF.AbrirCupomFiscal
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        If DLLG2_ExecutaComando(DLLG2Handle, "AbreCupomFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Sub AbrirGaveta() Implements IECF.AbrirGaveta
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        If DLLG2_ExecutaComando(DLLG2Handle, "AbreGaveta") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' Opens report code 1 with type 9, which is InteiroSemSinal in GetTipoCampo.
    ''' </summary>
    Public Sub AbrirGerencial() Implements IECF.AbrirGerencial
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'Adiciona o parametro do tipo do gerencial ao canal
        DLLG2_AdicionaParam(DLLG2Handle, "CodGerencial", "1", 9)

        If DLLG2_ExecutaComando(DLLG2Handle, "AbreGerencial") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Sub AbrirGerencial(indice As Short) Implements IECF.AbrirGerencial
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'Adiciona o parametro do tipo do gerencial ao canal
        DLLG2_AdicionaParam(DLLG2Handle, "CodGerencial", CStr(indice), 9)

        If DLLG2_ExecutaComando(DLLG2Handle, "AbreGerencial") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' Any open management report is closed first, and a failure to close is ignored, so the call
    ''' works whether or not a report was open. Each enum value maps to a fixed CodGerencial from 1
    ''' to 10. A value not listed returns without opening anything.
    ''' </summary>
    Public Sub AbrirGerencial(tipoGerencial As Gerenciais) Implements IECF.AbrirGerencial
        Try
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            Try
                'As bematech permitem emitir relatórios gerencias aninhados
                FecharRelatorio(TipoRelatorio.Gerencial)
            Catch
            End Try

            If tipoGerencial = Gerenciais.Geral Then
                AbrirGerencial(CShort(1))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.MeiosPagto Then
                AbrirGerencial(CShort(2))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.IdentPafEcf Then
                AbrirGerencial(CShort(3))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.DavEmitidos Then
                AbrirGerencial(CShort(4))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.ConferenciaMesa Then
                AbrirGerencial(CShort(5))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.MesasAbertas Then
                AbrirGerencial(CShort(6))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.TransferenciaEntreMesas Then
                AbrirGerencial(CShort(7))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.AbastecimentosPendentes Then
                AbrirGerencial(CShort(8))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.ControleEncerrantes Then
                AbrirGerencial(CShort(9))
                Exit Sub
            ElseIf tipoGerencial = Gerenciais.CartaoPresente Then
                AbrirGerencial(CShort(10))
                Exit Sub
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' "EMUL" passes "Emul" as the port name. Any other setting is taken as a port number and
    ''' prefixed with "COM", so a setting of 3 opens COM3. A negative handle throws, while zero and
    ''' above are accepted. The 300 timeout is set only once a usable handle exists.
    ''' </summary>
    Public Sub AbrirPorta() Implements IECF.AbrirPorta
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'Abre o driver na Porta OK Canal serial = 1
        If MireriaConfig.TEF_PortaImpressora = "EMUL" Then
            DLLG2Handle = DLLG2_IniciaDriver("Emul", "N")
        Else
            DLLG2Handle = DLLG2_IniciaDriver("COM" & MireriaConfig.TEF_PortaImpressora, "N")
        End If

        'Se o handle for igual a -1 lança a Exception
        If DLLG2Handle < 0 Then Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
        DLLG2_DefineTimeout(DLLG2Handle, 300)
    End Sub

    Public Sub AcionarGilhotina() Implements IECF.AcionarGilhotina

    End Sub

    ''' <summary>
    ''' CStr(valorFormaPagamento) follows the current culture's decimal separator, like
    ''' EfetuarPagamento.
    ''' </summary>
    Public Sub AbrirVinculado(formaPagamento As String, valorFormaPagamento As Decimal, numeroCupom As String) Implements IECF.AbrirVinculado
        'Parametro COO
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        DLLG2_AdicionaParam(DLLG2Handle, "COO", numeroCupom, GetTipoCampo(TipoCampo.LongSemSinal))

        'Parametro CodMeioPagamento
        DLLG2_AdicionaParam(DLLG2Handle, "CodMeioPagamento", GetCodigoForma(formaPagamento), GetTipoCampo(TipoCampo.Inteiro))

        'Parametro Valor
        DLLG2_AdicionaParam(DLLG2Handle, "Valor", CStr(valorFormaPagamento), GetTipoCampo(TipoCampo.Monetario))

        If DLLG2_ExecutaComando(DLLG2Handle, "AbreCreditoDebito") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Sub AvancarPapel(linhas As Integer, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial) Implements IECF.AvancarPapel
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        ' Avanco is 10 per line because the factor is TIMEOUT_PADRAO, so 3 lines send 30. Changing
        ' the default timeout constant also changes how far the paper advances. tipoDoc is not
        ' sent.
        DLLG2_AdicionaParam(DLLG2Handle, "Avanco", TIMEOUT_PADRAO * linhas, GetTipoCampo(TipoCampo.LongSemSinal))

        If DLLG2_ExecutaComando(DLLG2Handle, "AvancaPapel") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

#End Region

#Region "Funções Reservadas PAF-ECF"

    ''' <summary>
    ''' numeroItem is not sent; the command carries only Cancelar and ValorAcrescimo. The amount is
    ''' a fixed literal with a comma decimal separator, independent of the current culture.
    ''' </summary>
    Public Sub AcrescentarUmCentavo(Optional numeroItem As Long = 1) Implements IECF.AcrescentarUmCentavo
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'Cancelar 0 - False
        DLLG2_AdicionaParam(DLLG2Handle, "Cancelar", "False", GetTipoCampo(TipoCampo.Indicador))

        'ValorAcrescimo
        DLLG2_AdicionaParam(DLLG2Handle, "ValorAcrescimo", "0,01", GetTipoCampo(TipoCampo.Monetario))

        If DLLG2_ExecutaComando(DLLG2Handle, "AcresceItemFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Sub AcrescentarValorItem(valor As Decimal) Implements IECF.AcrescentarValorItem

    End Sub

    ''' <summary>
    ''' vendaNaoSalva is not sent.
    ''' </summary>
    Public Sub CancelarCupom(Optional vendaNaoSalva As Boolean = False) Implements IECF.CancelarCupom
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        If DLLG2_ExecutaComando(DLLG2Handle, "CancelaCupom") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' NumItem is sent with type 4, Inteiro in GetTipoCampo.
    ''' </summary>
    Public Sub CancelarItem(numeroItem As Integer) Implements IECF.CancelarItem
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'NumItem
        DLLG2_AdicionaParam(DLLG2Handle, "NumItem", CStr(numeroItem), 4)

        'Observação:
        'Se o Item for opcional ou QTIA
        'Cancelar 1

        If DLLG2_ExecutaComando(DLLG2Handle, "CancelaItemFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' Sends CancelaItemFiscal with no NumItem parameter.
    ''' </summary>
    Public Sub CancelarItem() Implements IECF.CancelarItem
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()
        If DLLG2_ExecutaComando(DLLG2Handle, "CancelaItemFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Sub ConfigurarRelatorios() Implements IECF.ConfigurarRelatorios
        Throw New NotImplementedException("Função indisponível. Solicite intervenção técnica para configuração dos relatórios.")
    End Sub

    ''' <summary>
    ''' CStr(valor) follows the current culture, so 12.5 is sent as "12,5" under a comma-decimal
    ''' culture, matching the "0,01" literal in AcrescentarUmCentavo. The form name is turned into a
    ''' code by GetCodigoForma.
    ''' </summary>
    Public Sub EfetuarPagamento(forma As String, valor As Decimal) Implements IECF.EfetuarPagamento

        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'Codigo do recebimento
        DLLG2_AdicionaParam(DLLG2Handle, "CodMeioPagamento", GetCodigoForma(forma), GetTipoCampo(TipoCampo.Inteiro))

        'Valor
        DLLG2_AdicionaParam(DLLG2Handle, "Valor", CStr(valor), GetTipoCampo(TipoCampo.Monetario))

        If DLLG2_ExecutaComando(DLLG2Handle, "PagaCupom") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date, tipoDownloa As Integer) Implements IECF.EmitirArquivoMFD

        GeraArquivoCotepeNew()

        ' Both integer arguments receive TIMEOUT_PADRAO (10), so changing that constant changes
        ' them too. Dates are sent as dd/MM/yyyy.
        iRet = GerarArquivoCotepe(TIMEOUT_PADRAO, TIMEOUT_PADRAO, "a", dataInicial.ToString("dd/MM/yyyy"), dataFinal.ToString("dd/MM/yyyy"))

        Dim circunst As String = DLLG2_ObtemCircunstancia(DLLG2Handle, "circunst", 0)

        ' Every branch throws, including 0, whose message is the success text, so callers read the
        ' outcome from the exception message.
        Select Case iRet
            Case 0
                Throw New Exception(COMANDOEXECUTADO) 'Arquivo ATO COTEPE 17/04 gerado com sucesso.
            Case -1
                Throw New Exception(ERRO_EMITELEITURAX) 'Erro ao executar comando EmiteLeituraX.
            Case -2
                Throw New Exception(ERRO_EMITELEITURAMF) 'Erro ao executar comando EmiteLeituraMF.
            Case -3
                Throw New Exception(ERRO_EMITELEITURAMFD) 'Erro ao executar comando EmiteLeituraFitaDetalhe.
            Case -4
                Throw New Exception(ERRO_CMDINEXISTENTE) 'Comando Inexistente.
            Case -5
                Throw New Exception(ERRO_DADOSIMPRESSAO) 'Erro ao obter dados de impressão.
            Case -6
                Throw New Exception(ERRO_ACESSARARQUIVO) 'Erro ao acessar o arquivo.
            Case -7
                Throw New Exception(ERRO_DATAINVALIDA) 'Erro ao executar comando.Data inválida.
            Case -8
                Throw New Exception(ERRO_NAOEXISTEREDUCAO) 'Não existe redução executada na data informada.
            Case -9
                Throw New Exception(ERRO_MODELOINVALIDO) 'Modelo não permitido.
            Case -10
                Throw New Exception(ERRO_COMANDOINVALIDO) 'Comando inválido.
            Case -11
                Throw New Exception(ERRO_DLLNAOENCONTRADA) 'Biblioteca não foi encontrada.
            Case -12
                Throw New Exception(ERRO_SEMSINALCTS) 'Sem Sinal de CTS.
            Case Else
                ' A code with no case is prefixed to the default text, so -13 gives "-13 - Erro
                ' Desconhecido."
                Throw New Exception(iRet & " - " & ERRO_DEFAULT) 'Erro Desconhecido.
        End Select
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer, tipoDownload As Integer) Implements IECF.EmitirArquivoMFD

    End Sub

    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirArquivoMFD

        GeraArquivoCotepeNew()

        iRet = GerarArquivoCotepe(TIMEOUT_PADRAO, TIMEOUT_PADRAO, "a", dataInicial.ToString("dd/MM/yyyy"), dataFinal.ToString("dd/MM/yyyy"))

        Dim circunst As String = DLLG2_ObtemCircunstancia(DLLG2Handle, "circunst", 0)

        ' Same code-to-message mapping as the overload with tipoDownloa; every branch throws.
        Select Case iRet
            Case 0
                Throw New Exception(COMANDOEXECUTADO) 'Arquivo ATO COTEPE 17/04 gerado com sucesso.
            Case -1
                Throw New Exception(ERRO_EMITELEITURAX) 'Erro ao executar comando EmiteLeituraX.
            Case -2
                Throw New Exception(ERRO_EMITELEITURAMF) 'Erro ao executar comando EmiteLeituraMF.
            Case -3
                Throw New Exception(ERRO_EMITELEITURAMFD) 'Erro ao executar comando EmiteLeituraFitaDetalhe.
            Case -4
                Throw New Exception(ERRO_CMDINEXISTENTE) 'Comando Inexistente.
            Case -5
                Throw New Exception(ERRO_DADOSIMPRESSAO) 'Erro ao obter dados de impressão.
            Case -6
                Throw New Exception(ERRO_ACESSARARQUIVO) 'Erro ao acessar o arquivo.
            Case -7
                Throw New Exception(ERRO_DATAINVALIDA) 'Erro ao executar comando.Data inválida.
            Case -8
                Throw New Exception(ERRO_NAOEXISTEREDUCAO) 'Não existe redução executada na data informada.
            Case -9
                Throw New Exception(ERRO_MODELOINVALIDO) 'Modelo não permitido.
            Case -10
                Throw New Exception(ERRO_COMANDOINVALIDO) 'Comando inválido.
            Case -11
                Throw New Exception(ERRO_DLLNAOENCONTRADA) 'Biblioteca não foi encontrada.
            Case -12
                Throw New Exception(ERRO_SEMSINALCTS) 'Sem Sinal de CTS.
            Case Else
                Throw New Exception(iRet & " - " & ERRO_DEFAULT) 'Erro Desconhecido.
        End Select
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirArquivoMFD

    End Sub

    Public Sub EmitirDAVGerencial(dados As ArrayList) Implements IECF.EmitirDAVGerencial
        Try
            AbrirGerencial(Gerenciais.DavEmitidos)

            ' Each item must be a String, or the For Each throws InvalidCastException.
            For Each texto As String In dados
                ImprimirLinhaRelatorio(texto, False, TipoRelatorio.Gerencial)
            Next

            FecharRelatorio(TipoRelatorio.Gerencial)

        Catch ex As Exception
            ex.Data.Add(String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name), String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The dates go out as "#dd/MM/yyyy#" with the Inteiro type code. The timeout is raised to 180
    ''' for the read and afterwards set to TIMEOUT_PADRAO (10), not back to the 300 set by
    ''' AbrirPorta. If the command throws, the 180 stays in effect.
    ''' </summary>
    Public Sub EmitirEspelhoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirEspelhoMFD

        Try
            'Limpa parametros carregados
            DLLG2_LimpaParams(DLLG2Handle)

            'Adiciona o parametro dataInicial ao canal
            Dim dtInicio As String = "#" & dataInicial.ToString("dd/MM/yyyy") & "#"
            DLLG2_AdicionaParam(DLLG2Handle, "DataInicial", dtInicio, GetTipoCampo(TipoCampo.Inteiro))

            'Adiciona o parametro dataFinal ao canal
            Dim dtFim As String = "#" & dataFinal.ToString("dd/MM/yyyy") & "#"
            DLLG2_AdicionaParam(DLLG2Handle, "DataFinal", dtFim, GetTipoCampo(TipoCampo.Inteiro))

            'Adiciona o parametro Destino ao canal
            DLLG2_AdicionaParam(DLLG2Handle, "Destino", "S", GetTipoCampo(TipoCampo.Texto))

            'Aguarda a leitura
            DefineTimeout(TIMEOUT_LEITURAMFD)

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "EmiteLeituraFitaDetalhe") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub

            'Volta  valor o Timeout para o valor normal
            DefineTimeout(TIMEOUT_PADRAO)

            'Inicializa os dados necessarios
            Dim textoImpressao As String = Space(4000)
            Dim strMemoriaFiscal As String = String.Empty

            'Inicio do bloco de leitura do buffer de resposta
            Do
                'Faz a leitura do buffer
                LeImpressao(textoImpressao)

                'Verifica se retornou algum dado
                Dim dados = textoImpressao.ToCharArray
                ' A chunk whose first char is NUL ends the read.
                If dados(0) = Chr(0) Then Exit Do

                'remove caracteres especiais do arquivo da Memória Fiscal
                Dim linhas As String() = Split(RemoverCharsArquivoMF(textoImpressao), vbLf, , vbTextCompare)

                For Each line As String In linhas
                    Dim linha As String = line
                    ' Lines longer than 48 chars are cut into 48-char pieces, each on its own
                    ' line, so a 100-char line becomes pieces of 48, 48 and 4. Every piece is
                    ' preceded by LF, so the text starts with an LF.
                    If linha.Length > 48 Then
                        Dim tamanho As Int32 = linha.Length
                        Do Until linha = ""
                            strMemoriaFiscal += vbLf & Mid(linha, 1, 48)
                            linha = Mid(linha, 48 + 1)
                        Loop
                    Else
                        strMemoriaFiscal += vbLf & linha
                    End If
                Next
            Loop

            'Efetua a gravação no arquivo
            Dim gravacaoBuffer As New GravacaoBuffer
            ' The file name is fixed, so every run targets the same path. Signing runs only after
            ' the write, and an exception from either step leaves through the Catch.
            Dim caminho As String = MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO_ESP.txt"
            gravacaoBuffer.GravarBuffer(strMemoriaFiscal, caminho)
            AssinaturaEAD.AssinarArquivo(caminho, False)

        Catch ex As Exception
            ' The key is the type name and the method name. Exception.Data.Add throws
            ' ArgumentException if that key is already present, which would replace the exception
            ' being reported.
            ex.Data.Add(String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name), String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same read, split and signing as the date overload, selected by COO range instead of dates.
    ''' </summary>
    Public Sub EmitirEspelhoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirEspelhoMFD

        Try
            'Limpa parametros carregados
            DLLG2_LimpaParams(DLLG2Handle)

            'Adiciona o parametro COOInicial ao canal
            DLLG2_AdicionaParam(DLLG2Handle, "COOInicial", CStr(cooInicial), GetTipoCampo(TipoCampo.Inteiro))

            'Adiciona o parametro COOFinal ao canal
            DLLG2_AdicionaParam(DLLG2Handle, "COOFinal", CStr(cooFinal), GetTipoCampo(TipoCampo.Inteiro))

            'Adiciona o parametro Destino ao canal
            DLLG2_AdicionaParam(DLLG2Handle, "Destino", "S", GetTipoCampo(TipoCampo.Texto))

            'Aguarda a leitura
            DefineTimeout(TIMEOUT_LEITURAMFD)

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "EmiteLeituraFitaDetalhe") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub

            'Volta  valor o Timeout para o valor normal
            DefineTimeout(TIMEOUT_PADRAO)

            'Inicializa os dados necessarios
            Dim textoImpressao As String = Space(4000)
            Dim strMemoriaFiscal As String = String.Empty

            'Inicio do bloco de leitura do buffer de resposta
            Do
                'Faz a leitura do buffer
                LeImpressao(textoImpressao)

                'Verifica se retornou algum dado
                Dim dados = textoImpressao.ToCharArray
                If dados(0) = Chr(0) Then Exit Do

                'remove caracteres especiais do arquivo da Memória Fiscal
                Dim linhas As String() = Split(RemoverCharsArquivoMF(textoImpressao), vbLf, , vbTextCompare)

                For Each line As String In linhas
                    Dim linha As String = line
                    If linha.Length > 48 Then
                        Dim tamanho As Int32 = linha.Length
                        Do Until linha = ""
                            strMemoriaFiscal += vbLf & Mid(linha, 1, 48)
                            linha = Mid(linha, 48 + 1)
                        Loop
                    Else
                        strMemoriaFiscal += vbLf & linha
                    End If
                Next
            Loop

            'Efetua a gravação no arquivo
            Dim gravacaoBuffer As New GravacaoBuffer
            Dim caminho As String = MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO_ESP.txt"
            gravacaoBuffer.GravarBuffer(strMemoriaFiscal, caminho)
            AssinaturaEAD.AssinarArquivo(caminho, False)


        Catch ex As Exception
            ex.Data.Add(String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name), String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' If any line fails, FecharRelatorio is not reached and the report stays open. The next
    ''' AbrirGerencial(Gerenciais) call closes it before opening a new one.
    ''' </summary>
    Public Sub EmitirIdentificacaoPAFECF() Implements IECF.EmitirIdentificacaoPAFECF
        Try
            AbrirGerencial(Gerenciais.IdentPafEcf)
            ImprimirLinhaRelatorio("Número Laudo: " & MireriaConfig.PAF_NumeroLaudo, False, TipoRelatorio.Gerencial)

            ImprimirLinhaRelatorio("CNPJ Empresa Desenvolvedora: " & Informacoes.CNPJ, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Razão Social: " & Informacoes.RazaoSocial, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Endereço: " & Informacoes.Endereco, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Tefefone: " & Informacoes.Fone, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Contato: " & Informacoes.Contato, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Nome Comercial: " & Informacoes.NomeComercial, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Versão: " & Informacoes.Versao, True, TipoRelatorio.Gerencial)

            ImprimirLinhaRelatorio("Principal Arquivo Executável: Mireria.exe", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo, True, TipoRelatorio.Gerencial)

            ImprimirLinhaRelatorio("Demais arquivos", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Mireria.exe", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: " & Informacoes.NomeMireriaLib1, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Lib1, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: Bemafi32.dll", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Bematech, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: DarumaFrameWork.dll", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Daruma, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: Elgin.dll", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Elgin, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: InterfaceEpson.dll", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Epson, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: SWMFD.DLL", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Sweda, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: DLLG2.dll", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5Urano, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("Arquivo: ListaArquivos.txt:", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(Informacoes.MD5, True, TipoRelatorio.Gerencial)

            ImprimirLinhaRelatorio("Versão ER PAF-ECF: " & Informacoes.VersaoER_PAF_ECF, True, TipoRelatorio.Gerencial)


            ImprimirLinhaRelatorio("ECF: " & MireriaConfig.PAF_ECF_NumeroSerie, True, TipoRelatorio.Gerencial)

            FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            ex.Data.Add(String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name), String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name))
            Throw ex
        End Try
    End Sub

#End Region

#Region "Funções CF"

    Public Sub EmitirLeituraX() Implements IECF.EmitirLeituraX
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteLeituraX") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Function ReceberLeituraX() As String Implements IECF.ReceberLeituraX
        Throw New NotImplementedException()
    End Function

    Public Sub EmitirMeiosPagto(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirMeiosPagto
        Try
            AbrirGerencial(Gerenciais.MeiosPagto)
            ImprimirLinhaRelatorio("IDENTIF.         TIPO DOC.      VL. ACUMUL. (R$)", False, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("        DATA", False, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("------------------------------------------------", False, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("------------------------------------------------", True, TipoRelatorio.Gerencial)

            'DocsFiscal
            ImprimirLinhaRelatorio(vbCrLf & "Operações fiscais: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString & vbCrLf, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("------------------------------------------------", True, TipoRelatorio.Gerencial)

            Dim lista As ArrayList = Nothing
            Dim tpTot As TotaisPorFormaAgrupado = New TotaisPorFormaAgrupado

            For Each totF As TotaisPorForma In lista
                Dim nEspacoDoc As Int32 = 15
                ' Space throws ArgumentException for a negative count, so a form name longer than
                ' 15 chars throws here.
                Dim nEspacoForma As Integer = 15 - totF.FormaPagamento.Length
                Dim espDat As Integer = 8

                tpTot.Add(totF.IdDoc, totF.ValorAcumulado)

                ImprimirLinhaRelatorio(totF.IdDoc & Space(nEspacoDoc) & totF.FormaPagamento & Space(nEspacoForma) & totF.ValorAcumulado.ToString("0.00"), False, TipoRelatorio.Gerencial)
                ImprimirLinhaRelatorio(Space(espDat) & totF.DataAcumulado, False, TipoRelatorio.Gerencial)
            Next
            ImprimirLinhaRelatorio("------------------------------------------------", True, TipoRelatorio.Gerencial)

            ImprimirLinhaRelatorio(vbCrLf & "Operações não fiscais: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString & vbCrLf, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("------------------------------------------------", True, TipoRelatorio.Gerencial)

            'DocsNaoFiscal
            Dim NCFs As ArrayList = Nothing

            For Each totF As TotaisPorForma In NCFs
                Dim nEspacoDoc As Int32 = 15
                ' Same 15-char limit on the form name as in the fiscal loop.
                Dim nEspacoForma As Integer = 15 - totF.FormaPagamento.Length
                Dim nEspacoData As Int32 = 8

                tpTot.Add(totF.IdDoc, totF.ValorAcumulado)

                ImprimirLinhaRelatorio(totF.IdDoc & Space(nEspacoDoc) & totF.FormaPagamento & Space(nEspacoForma) & totF.ValorAcumulado.ToString("0.00") & vbCrLf & Space(nEspacoData) & totF.DataAcumulado & vbCrLf, True, TipoRelatorio.Gerencial)
            Next

            ImprimirLinhaRelatorio("------------------------------------------------", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(vbCrLf & "Totalizador por dia" & vbCrLf, True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio("------------------------------------------------", True, TipoRelatorio.Gerencial)

            For Each linhas As String In tpTot.LinhaAcumulada
                ImprimirLinhaRelatorio(linhas, True, TipoRelatorio.Gerencial)
            Next linhas

            ImprimirLinhaRelatorio("------------------------------------------------", True, TipoRelatorio.Gerencial)
            ImprimirLinhaRelatorio(vbCrLf & "Totalizador no periodo: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString & vbCrLf, True, TipoRelatorio.Gerencial)

            ' The period total sums only the fiscal list; the non-fiscal entries feed the per-day
            ' totals but not this one.
            Dim total As New Decimal
            For Each totF As TotaisPorForma In lista
                total += totF.ValorAcumulado
            Next
            ImprimirLinhaRelatorio(total.ToString("0.00") & vbCrLf, True, TipoRelatorio.Gerencial)
            FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            ' The report opened above is closed, so it does not block the next document; a failure
            ' to close (none open) is ignored, so the error that stopped the report is the one thrown.
            Try
                FecharRelatorio(TipoRelatorio.Gerencial)
            Catch
            End Try
            ex.Data.Add(String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name), String.Format("{0}.{1}", ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Dates go through CStr, so their text follows the current culture, and simples.ToString gives
    ''' "True" or "False". Destino is "S" for file mode and "I" otherwise. In file mode the text is
    ''' collected until a chunk starts with NUL, then cleaned with RemoverCharsArquivoMF before it
    ''' is written and signed.
    ''' </summary>
    Public Sub EmitirMemoriaFiscal(dataInicial As Date, dataFinal As Date, simples As Boolean, modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'DataFinal
        DLLG2_AdicionaParam(DLLG2Handle, "DataFinal", CStr(dataFinal), 2)

        'DataInicial
        DLLG2_AdicionaParam(DLLG2Handle, "DataInicial", CStr(dataInicial), 2)

        'Destino Caso seja leitura "I" - impressora, "S" Arquivo
        DLLG2_AdicionaParam(DLLG2Handle, "Destino", IIf(modo = ImpressaoMF.Arquivo, "S", "I"), 7)

        'LeituraSimplificada
        DLLG2_AdicionaParam(DLLG2Handle, "LeituraSimplificada", simples.ToString(), 0)

        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteLeituraMF") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")
        'Caso seja arquivo
        If modo = ImpressaoMF.Arquivo Then
            ZerarEstado()

            Dim textoImpressao As String = Space(4000)
            Dim strMemoriaFiscal As String = String.Empty

            'Inicio do bloco de leitura do buffer de resposta
            Do
                'Faz a leitura do buffer
                LeImpressao(textoImpressao)

                'Verifica se retornou algum dado
                Dim dados = textoImpressao.ToCharArray
                If dados(0) = Chr(0) Then Exit Do

                ' The whole 4000-char buffer is appended, including anything past the returned
                ' text.
                strMemoriaFiscal += textoImpressao
            Loop

            'Efetua a gravação no arquivo
            Dim gravacaoBuffer As New GravacaoBuffer
            Dim caminho As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"
            gravacaoBuffer.GravarBuffer(RemoverCharsArquivoMF(strMemoriaFiscal), caminho)

            AssinaturaEAD.AssinarArquivo(caminho, False)
        End If
    End Sub

    Public Sub EmitirMemoriaFiscal(crzInicial As Integer, crzFinal As Integer, simples As Boolean, modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'ReducaoInicial
        DLLG2_AdicionaParam(DLLG2Handle, "ReducaoInicial", CStr(crzInicial), GetTipoCampo(TipoCampo.InteiroSemSinal))

        'ReducaoFinal
        DLLG2_AdicionaParam(DLLG2Handle, "ReducaoFinal", CStr(crzFinal), GetTipoCampo(TipoCampo.InteiroSemSinal))

        'Destino Caso seja leitura "I" - impressora, "S" Arquivo
        DLLG2_AdicionaParam(DLLG2Handle, "Destino", IIf(modo = ImpressaoMF.Arquivo, "S", "I"), 7)

        'LeituraSimplificada
        DLLG2_AdicionaParam(DLLG2Handle, "LeituraSimplificada", simples.ToString(), 0)

        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteLeituraMF") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")

        'Caso seja arquivo
        If modo = ImpressaoMF.Arquivo Then
            ZerarEstado()

            Dim textoImpressao As String = Space(4000)
            Dim strMemoriaFiscal As String = String.Empty

            'Inicio do bloco de leitura do buffer de resposta
            Do
                'Faz a leitura do buffer
                LeImpressao(textoImpressao)

                'Verifica se retornou algum dado
                Dim dados = textoImpressao.ToCharArray
                If dados(0) = Chr(0) Then Exit Do

                strMemoriaFiscal += textoImpressao
            Loop

            'Efetua a gravação no arquivo
            Dim gravacaoBuffer As New GravacaoBuffer
            Dim caminho As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"

            ' This overload strips only ESC E0 and ESC E1, not the full set RemoverCharsArquivoMF
            ' removes in the date overload.
            gravacaoBuffer.GravarBuffer(strMemoriaFiscal.Replace(Chr(27) & "E0", "").Replace(Chr(27) & "E1", ""), caminho)
            AssinaturaEAD.AssinarArquivo(caminho, False)
        End If
    End Sub

    Public Sub EmitirMemoriaFiscalAutomatica() Implements IECF.EmitirMemoriaFiscalAutomatica

    End Sub

    Public Sub EmitirReducaoZ() Implements IECF.EmitirReducaoZ
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteReducaoZ") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")
    End Sub

    ''' <summary>
    ''' Order is: open a non-fiscal receipt, sell the non-fiscal item, pay, close. CodNaoFiscal is 1
    ''' here and 0 in EmitirSuprimento. mensagem is not sent.
    ''' </summary>
    Public Sub EmitirSangria(valor As Decimal, mensagem As String) Implements IECF.EmitirSangria
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()
        'Abre cupom
        If DLLG2_ExecutaComando(DLLG2Handle, "AbreCupomNaoFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")

        'valor
        DLLG2_AdicionaParam(DLLG2Handle, "Valor", CStr(valor), GetTipoCampo(TipoCampo.Monetario))

        'codigo n fiscal
        DLLG2_AdicionaParam(DLLG2Handle, "CodNaoFiscal", 1, GetTipoCampo(TipoCampo.Inteiro))

        'Vende item nfiscal
        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteItemNaoFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")

        EfetuarPagamento("", valor)
        EncerraDocumento()
    End Sub

    ''' <summary>
    ''' This adds parameters without clearing the channel first, so the caller must have run
    ''' ZerarEstado just before. In EmitirSangria and EmitirSuprimento that clear comes from
    ''' EfetuarPagamento. Sessao.VendedorLogado must be set, because its Nome is read without a
    ''' check.
    ''' </summary>
    Private Sub EncerraDocumento()
        'Operador
        DLLG2_AdicionaParam(DLLG2Handle, "Operador", CalraRio.Mireria.Util.Sessao.VendedorLogado.Nome.ToString, GetTipoCampo(TipoCampo.Texto))

        'TextoPromocional
        DLLG2_AdicionaParam(DLLG2Handle, "TextoPromocional", String.Empty, GetTipoCampo(TipoCampo.Texto))

        If DLLG2_ExecutaComando(DLLG2Handle, "EncerraDocumento") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")
    End Sub

    Public Sub EmitirSintegra(dataInicial As Date, dataFinal As Date, Optional registro As Short = 0, Optional convenio As String = "1") Implements IECF.EmitirSintegra

    End Sub

    ''' <summary>
    ''' Same sequence as EmitirSangria with CodNaoFiscal 0, plus an AcresceSubtotal after the item.
    ''' mensagem is not sent.
    ''' </summary>
    Public Sub EmitirSuprimento(valor As Decimal, mensagem As String) Implements IECF.EmitirSuprimento
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'Abre cupom
        If DLLG2_ExecutaComando(DLLG2Handle, "AbreCupomNaoFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")

        'valor
        DLLG2_AdicionaParam(DLLG2Handle, "Valor", CStr(valor), GetTipoCampo(TipoCampo.Monetario))

        'codigo n fiscal
        DLLG2_AdicionaParam(DLLG2Handle, "CodNaoFiscal", 0, GetTipoCampo(TipoCampo.Inteiro))

        'Vende item nfiscal
        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteItemNaoFiscal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")

        'Acresce subtotal
        If DLLG2_ExecutaComando(DLLG2Handle, "AcresceSubtotal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.")

        EfetuarPagamento("", valor)
        EncerraDocumento()
    End Sub

    Public Sub EfetuarDescontoAcrescimoItem(item As String, ad As ItemTipoOperacao, vp As ItemFormaOperacao, valor As Decimal) Implements IECF.EfetuarDescontoAcrescimoItem

    End Sub

    ''' <summary>
    ''' Closes the channel in DLLG2Handle but leaves the value in the field.
    ''' </summary>
    Public Sub FecharPorta() Implements IECF.FecharPorta
        ZerarEstado()
        DLLG2_EncerraDriver(DLLG2Handle)
    End Sub

    ''' <summary>
    ''' tipo is not sent; the same EncerraDocumento command is sent for every report type.
    ''' </summary>
    Public Sub FecharRelatorio(tipo As TipoRelatorio) Implements IECF.FecharRelatorio
        ZerarEstado()
        If DLLG2_ExecutaComando(DLLG2Handle, "EncerraDocumento") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' Only texto reaches the device. parteTexto, tipoDoc and tipoFonteECF are accepted for the
    ''' interface but not sent, so every line is printed the same way.
    ''' </summary>
    Public Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial, Optional tipoFonteECF As FonteECF.TipoFonte = FonteECF.TipoFonte.Padrao) Implements IECF.ImprimirLinhaRelatorio
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'TextoLivre
        DLLG2_AdicionaParam(DLLG2Handle, "TextoLivre", texto, 7)

        If DLLG2_ExecutaComando(DLLG2Handle, "ImprimeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Public Sub ImprimirRecebimentoNaoFiscal(totalizador As String, valor As Decimal, forma As String, textoLivre As String) Implements IECF.ImprimirRecebimentoNaoFiscal
        Throw New Exception("Função não suportada pelo ECF.")
    End Sub

    ''' <summary>
    ''' Only the discount is sent; acrescimo and itensDescontoAcrescimo are not used. A zero
    ''' discount returns before any command. The discount goes out as a negative ValorAcrescimo on
    ''' the subtotal with type 6 (Monetario): a discount of 5.00 is sent as -5.00, and a negative
    ''' discount of -2.00 would be sent as a surcharge of 2.00.
    ''' </summary>
    Public Sub IniciarFechamento(desconto As Decimal, acrescimo As Decimal, Optional itensDescontoAcrescimo As List(Of DataManager_Modelo_PedidoItem) = Nothing) Implements IECF.IniciarFechamento
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'A - não implementa acréscimo

        'Se não tem desconto sai fora
        If desconto = 0 Then Exit Sub

        'D
        'Cancelar - 0
        DLLG2_AdicionaParam(DLLG2Handle, "Cancelar", "false", 0)

        'ValorAcrescimo
        DLLG2_AdicionaParam(DLLG2Handle, "ValorAcrescimo", -desconto, 6)

        'Acrescenta o valor ao subtotal
        If DLLG2_ExecutaComando(DLLG2Handle, "AcresceSubtotal") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' Messages are joined with CRLF after every line, including the last, and an empty list still
    ''' sends an empty TextoLivre. When a customer is given, identification runs between the text
    ''' and EncerraDocumento, with Endereco, NomeFantasia and CNPJ sent as is.
    ''' </summary>
    Public Sub TerminarFechamento(msg As ArrayList, Optional cliente As DataManager_Modelo_Cliente = Nothing) Implements IECF.TerminarFechamento
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'pega as mensagens e joga em uma variavel
        Dim msgs As String = String.Empty
        For Each texto As String In msg
            msgs += texto & vbCrLf
        Next

        'Adiciona msgs
        DLLG2_AdicionaParam(DLLG2Handle, "TextoLivre", msgs, 7)

        'Imprimi texto
        If DLLG2_ExecutaComando(DLLG2Handle, "ImprimeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub

        If IsNothing(cliente) = False Then
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()


            'Imprime informações do Cliente
            'TextoEndereco
            DLLG2_AdicionaParam(DLLG2Handle, "EnderecoConsumidor", cliente.Endereco, 7)

            'TextoNome
            DLLG2_AdicionaParam(DLLG2Handle, "NomeConsumidor", cliente.NomeFantasia, 7)

            'Identificador
            DLLG2_AdicionaParam(DLLG2Handle, "IdConsumidor", cliente.CNPJ, 7)

            'Imprimi texto
            If DLLG2_ExecutaComando(DLLG2Handle, "IdentificaConsumidor") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub

        End If


        ZerarEstado()

        'Chama o EncerraDocumento
        If DLLG2_ExecutaComando(DLLG2Handle, "EncerraDocumento") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' quebraDecimal selects the truncated quantity instead of the full one. Price and quantity
    ''' both go out with type 6 (Monetario), and AliquotaICMS is always sent as 0 with the rate
    ''' chosen by CodAliquota.
    ''' </summary>
    Public Sub VenderItem(ByRef mercadoria As DataManager_Modelo_PedidoItem, quebraDecimal As Boolean) Implements IECF.VenderItem
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'AliquotaICMS
        DLLG2_AdicionaParam(DLLG2Handle, "AliquotaICMS", 0, 0)

        'CodAliquota
        DLLG2_AdicionaParam(DLLG2Handle, "CodAliquota", ConverterSituacao(ECF.ConverterAliquota(mercadoria.Mercadoria.AliquotaCodigo)), 4)

        Dim strNome As String
        ' Reference printing wins over barcode printing when both settings are on. With neither
        ' setting on, the item ID is sent as CodProduto.
        If MireriaConfig.Vendas_ImprimirReferencia = True Then
            ' Or evaluates both sides, so Referencia must not be Nothing: the Length check runs
            ' even when the "VAZIO" comparison already matched. "VAZIO" or an empty reference
            ' falls back to MercadoriaID.
            If mercadoria.Mercadoria.Referencia = "VAZIO" Or mercadoria.Mercadoria.Referencia.Length = 0 Then
                strNome = mercadoria.MercadoriaID
            Else
                strNome = mercadoria.Mercadoria.Referencia
            End If
        ElseIf MireriaConfig.Vendas_ImprimirCodigoBarra = True Then
            ' Same rule as the reference branch: CodigoBarra must not be Nothing, and "VAZIO" or
            ' empty falls back to MercadoriaID.
            If mercadoria.Mercadoria.CodigoBarra = "VAZIO" Or mercadoria.Mercadoria.CodigoBarra.Length = 0 Then
                strNome = mercadoria.MercadoriaID
            Else
                strNome = mercadoria.Mercadoria.CodigoBarra
            End If
        Else
            strNome = mercadoria.MercadoriaID
        End If

        'CodProduto
        DLLG2_AdicionaParam(DLLG2Handle, "CodProduto", strNome, 7)

        'NomeProduto
        DLLG2_AdicionaParam(DLLG2Handle, "NomeProduto", mercadoria.Mercadoria.Descricao, 7)

        'Preço unitário
        DLLG2_AdicionaParam(DLLG2Handle, "PrecoUnitario", mercadoria.PrecoCupomFiscal(), 6)

        'Quantidade
        DLLG2_AdicionaParam(DLLG2Handle, "Quantidade", IIf(quebraDecimal, mercadoria.QuantidadeTruncada, mercadoria.Quantidade), 6)

        'Unidade
        DLLG2_AdicionaParam(DLLG2Handle, "Unidade", mercadoria.Mercadoria.Unidade, 7)

        If DLLG2_ExecutaComando(DLLG2Handle, "VendeItem") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

#End Region

#Region "Funções Informações"

    ''' <summary>
    ''' This closes the channel already held in DLLG2Handle, if any, then starts a new driver
    ''' channel and stores it in DLLG2Handle.
    ''' </summary>
    Public Sub VerificarEstado() Implements IECF.VerificarEstado
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        'Encerra o canal anterior antes de abrir um novo
        If DLLG2Handle > 0 Then DLLG2_EncerraDriver(DLLG2Handle)


        'Abre o driver na Porta OK Canal serial = 1
        If MireriaConfig.TEF_PortaImpressora = "EMUL" Then
            DLLG2Handle = DLLG2_IniciaDriver("Emul", "N")
        Else
            DLLG2Handle = DLLG2_IniciaDriver("COM" & MireriaConfig.TEF_PortaImpressora, "N")
        End If

        'Se o handle for igual a -1 lança a Exception
        If DLLG2Handle >= 0 Then
            'Define um tempo grande para o timeout para a captura da data
            DLLG2_DefineTimeout(DLLG2Handle, 300)

            'Chama o método Data
            'NomeData
            DLLG2_AdicionaParam(DLLG2Handle, "NomeData", "Data", 7)
            ' Health is judged by the circumstance text, not by the return of LeData. An empty
            ' circumstance passes, and any text is put into the exception. This local iRet hides
            ' the class field of the same name.
            Dim iRet As String = DLLG2_ExecutaComando(DLLG2Handle, "LeData")
            iRet = DLLG2_ObtemCircunstancia(DLLG2Handle, "circunst", 0)
            If (iRet = String.Empty) Then
            Else
                Throw New Exception("Erro de comunicação com o ECF: '" & iRet & ".'" & vbNewLine & "Verifique se o ECF está ligado e se os cabos estão ligados correntamente.") : Exit Sub
            End If
        Else
            Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
        End If
    End Sub

    Public Function VerificarStatusFiscal() As SituacaoFiscal Implements IECF.VerificarStatusFiscal
        Return SituacaoFiscal.ReducaoZPendenteEmVendas
    End Function

    ''' <summary>
    ''' Reads the device's "Indicadores" integer. Only the exact values 15424 and 15552 return True;
    ''' every other value returns False.
    ''' </summary>
    Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements IECF.VerificarStatusCupomFiscalAberto
        'Zera retorno, código e limpa recursos da função anterior
        ZerarEstado()

        DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "Indicadores", 7)
        iRet = DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro")

        'retorna o codigo
        If iRet > 0 Then

            'Realiza a leitura do retorno apontando retorno 
            ValorRetorno = Space(50)
            iRet = DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 50)
            Dim stsRetorno As String = String.Empty
            For Each c As Char In ValorRetorno.Trim.ToCharArray
                If Not c = Chr(0) Then stsRetorno += CStr(c)
            Next
            If CInt(stsRetorno) = 15424 Or CInt(stsRetorno) = 15552 Then
                Return True
            Else
                Return False
            End If
        Else
            Throw New Exception("Erro de comunicação com o ECF.")
        End If
    End Function


#End Region

#Region "Funções Auxiliares"
    ''' <summary>
    ''' Every DLLG2 command is checked in two stages. Callers treat an ExecutaComando result of 0 or
    ''' less as a communication failure, and only a result above 0 reaches this method, which then
    ''' asks the device for its error code. A non-zero code throws with the circumstance text alone;
    ''' the error name is fetched into NomeErro but is not put in the message.
    ''' </summary>
    Private Sub ProcessarRetorno()
        CodErro = DLLG2_ObtemCodErro(DLLG2Handle)

        If CodErro <> 0 Then
            'Obtem o nome do erro
            NomeErro = DLLG2_ObtemNomeErro(DLLG2Handle, NomeErro, 0)

            'Obtem a Circunstância do erro
            Circunstancia = DLLG2_ObtemCircunstancia(DLLG2Handle, Circunstancia, 0)

            'Levanta a exeção genérica com a circunstancia
            Throw New Exception("Erro: " & Circunstancia)
        End If
    End Sub

    ''' <summary>
    ''' Situation codes map to the DLL's rate codes. "01" and "02" become "1" and "2", and the
    ''' letter pairs become negative codes. Any other code is parsed as an integer, so a non-numeric
    ''' code throws FormatException from Convert.ToInt32.
    ''' </summary>
    Private Function ConverterSituacao(s As String) As String
        Select Case s
            Case "01"
                Return "1"
            Case "02"
                Return "2"
            Case "FF"
                Return "-2"
            Case "II"
                Return "-3"
            Case "NN"
                Return "-4"

            Case Else
                ' The Integer is converted back to String on return, which drops leading zeros:
                ' "03" comes back as "3".
                Return Convert.ToInt32(s)

        End Select

    End Function

    ''' <summary>
    ''' The DLL field-type codes differ from the TipoCampo ordinals. Inteiro is 3 in the enum but
    ''' goes out as 4, and InteiroSemSinal is 5 but goes out as 9. Methods that pass a bare number
    ''' (0, 2, 4, 6, 7, 9) instead of calling this must use the right-hand values of this table.
    ''' </summary>
    Private Function GetTipoCampo(Tipo As TipoCampo) As Integer
        'Indicador = 0,
        'Data = 2
        'Hora = 3
        'Inteiro = 4
        'Longo = 5
        'InteiroSemSinal = 9
        'LongSemSinal = 10
        'Monetario = 6
        'Texto = 7
        Dim iRet As Integer

        Select Case Tipo
            Case TipoCampo.Indicador
                iRet = 0
            Case TipoCampo.Data
                iRet = 2
            Case TipoCampo.Hora
                iRet = 3
            Case TipoCampo.Inteiro
                iRet = 4
            Case TipoCampo.Longo
                iRet = 5
            Case TipoCampo.InteiroSemSinal
                iRet = 9
            Case TipoCampo.LongSemSinal
                iRet = 10
            Case TipoCampo.Monetario
                iRet = 6
            Case TipoCampo.Texto
                iRet = 7
        End Select
        Return iRet
    End Function

    ''' <summary>
    ''' Each public command must start here, so parameters added for an earlier command are cleared
    ''' from the channel before new ones go in. CodErro is reset so a code left by the last call
    ''' cannot be read as this call's result.
    ''' </summary>
    Private Sub ZerarEstado()
        'Zera retorno, código e limpa recursos da função anterior
        DLLG2_LimpaParams(DLLG2Handle)
        CodErro = 0
    End Sub

    ''' <summary>
    ''' Under Option Compare Text these comparisons ignore case, so "dinheiro" also matches. Cases
    ''' are tried top to bottom and the first match wins, so a configured TEF form name equal to an
    ''' earlier literal gets the earlier code. Names that match nothing get 1.
    ''' </summary>
    Private Function GetCodigoForma(forma As String) As Short

        Select Case forma
            Case "Dinheiro"
                Return -2
            Case "CHEQUE"
                Return 2
            ' These cases compare against configuration values read at each call, so the mapping
            ' follows the current MireriaConfig settings.
            Case MireriaConfig.TEF_FormaVinculadaCartao
                Return 3
            Case MireriaConfig.TEF_FormaVinculadaDuplicata
                Return 4
            Case MireriaConfig.TEF_FormaVinculadaTEFOFF
                Return 5
            Case MireriaConfig.TEF_FormaVinculadaOutros
                Return 6
            Case "TROCA"
                Return 7
            Case "CHEQUE"
                Return 8
            Case Else
                Return 1
        End Select

    End Function


    ''' <summary>
    ''' Remove códigos de controle da fonte do Relatório/MF
    ''' dlls fazem o replace depois é preciso reinserir
    ''' </summary>
    Private Function RemoverCharsArquivoMF(texto As String) As String
        Dim t As String = texto.Replace("Ò", "E").Replace("€å", "CO")
        t = t.Replace(Chr(27) & "F", "").Replace("à", "O").Replace("€Ç", "CA")
        t = t.Replace(Chr(27) & "E0", "").Replace(Chr(27) & "E1", "").Replace("é", "U")
        t = t.Replace(Chr(27) & "!", "").Replace("Ö", "I").Replace("Æ", "A").Replace("µ", "A")
        ' Replacements run in order. The "1COO" collapse comes after the ESC removals, so a "1"
        ' separated from "COO" only by an ESC sequence is also caught. Chr(1) is a control char,
        ' distinct from the digit "1".
        t = t.Replace("1COO", "COO").Replace(Chr(1), "")
        Return t
    End Function
    ''' <summary>
    ''' The comparison ignores case under Option Compare Text. Codes 2 to 7 match the codes
    ''' AbrirGerencial(Gerenciais) sends for the same reports. Any name not listed falls to 1, the
    ''' code used for Gerenciais.Geral.
    ''' </summary>
    Private Function GetCodigoGerencialByName(nomeGerencial As String) As Integer
        If nomeGerencial = "MEIOS DE PAGTO" Then
            Return 2
        ElseIf nomeGerencial = "IDENT PAF-ECF" Then
            Return 3
        ElseIf nomeGerencial = "DAV EMITIDOS" Then
            Return 4
        ElseIf nomeGerencial = "CONFERENCIA MES" Then
            Return 5
        ElseIf nomeGerencial = "MESAS ABERTAS" Then
            Return 6
        ElseIf nomeGerencial = "TRANS ENTRE MES" Then
            Return 7
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Callers pass Integer variables for ValorInteiro. VB converts them to a string on the way in
    ''' and converts the string back when the Sub returns, so the caller receives the integer.
    ''' </summary>
    Private Sub LeInteiro(NomeInteiro As String, ByRef ValorInteiro As String)
        Dim Char_ As String = String.Empty

        'Limpa parametros carregados
        DLLG2_LimpaParams(DLLG2Handle)

        'Adiciona o parametro NomeInteiro ao canal
        DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", NomeInteiro, GetTipoCampo(TipoCampo.Texto))

        'Executando comando
        If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub

        'Inicializa o retorno com o tamanho máximo do parâmetro
        ValorInteiro = Space(50)

        'Faz a captura do texto
        DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorInteiro, 50)

        'Rotina para Tratar Acentos
        Dim ArrayChar As Char() = ValorInteiro.ToArray
        Dim Int_ As Int32 = 0
        ' The copy stops at the first NUL. If the 50-char buffer holds no NUL, the index runs past
        ' the end and throws IndexOutOfRangeException.
        While ArrayChar(Int_) <> Chr(0)
            Char_ += ArrayChar(Int_)
            Int_ += 1
        End While
        ValorInteiro = CInt(Char_)
    End Sub

    ''' <summary>
    ''' Only non-empty arguments are added, so a caller selects by dates or by reductions by leaving
    ''' the others empty. The timeout is set to 180 and not restored here.
    ''' </summary>
    Private Sub EmitirLeituraMF(DataInicial As String, DataFinal As String, ReducaoInicial As String, ReducaoFinal As String, Destino As String, LeituraSimplificada As String, Operador As String)
        'Limpa parametros carregados
        DLLG2_LimpaParams(DLLG2Handle)

        'Adiciona o parametro DataInicial ao canal
        If Len(DataInicial) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "DataInicial", DataInicial, GetTipoCampo(TipoCampo.Data))

        'Adiciona o parametro DataFinal ao canal
        If Len(DataFinal) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "DataFinal", DataFinal, GetTipoCampo(TipoCampo.Data))

        'Adiciona o parametro ReducaoInicial ao canal
        If Len(ReducaoInicial) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "ReducaoInicial", ReducaoInicial, GetTipoCampo(TipoCampo.Inteiro))

        'Adiciona o parametro ReducaoFinal ao canal
        If Len(ReducaoFinal) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "ReducaoFinal", ReducaoFinal, GetTipoCampo(TipoCampo.Inteiro))

        'Adiciona o parametro Destino ao canal
        If Len(Destino) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "Destino", Destino, GetTipoCampo(TipoCampo.Texto))

        'Adiciona o parametro LeituraSimplificada ao canal
        If Len(LeituraSimplificada) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "LeituraSimplificada", LeituraSimplificada, GetTipoCampo(TipoCampo.Indicador))

        'Adiciona o parametro Operador ao canal
        If Len(Operador) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "Operador", Operador, GetTipoCampo(TipoCampo.Texto))

        'Aguarda a leitura
        DefineTimeout(TIMEOUT_LEITURAMF)

        'Executando comando
        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteLeituraMF") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    ''' <summary>
    ''' Only non-empty arguments are added. The timeout is set to 180 and not restored here.
    ''' </summary>
    Private Sub EmitirLeituraMFD(DataInicial As String, DataFinal As String, COOInicial As String, COOFinal As String, Destino As String, Proprietario As String, TipoDocumento As String)
        'Limpa parametros carregados
        DLLG2_LimpaParams(DLLG2Handle)

        'Adiciona o parametro DataInicial ao canal
        If Len(DataInicial) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "DataInicial", DataInicial, GetTipoCampo(TipoCampo.Data))

        'Adiciona o parametro DataFinal ao canal
        If Len(DataFinal) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "DataFinal", DataFinal, GetTipoCampo(TipoCampo.Data))

        'Adiciona o parametro COOInicial ao canal
        If Len(COOInicial) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "COOInicial", COOInicial, GetTipoCampo(TipoCampo.Inteiro))

        'Adiciona o parametro COOFinal ao canal
        If Len(COOFinal) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "COOFinal", COOFinal, GetTipoCampo(TipoCampo.Inteiro))

        'Adiciona o parametro Destino ao canal
        If Len(Destino) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "Destino", Destino, GetTipoCampo(TipoCampo.Texto))

        'Adiciona o parametro Proprietario ao canal
        If Len(Proprietario) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "Proprietario", Proprietario, GetTipoCampo(TipoCampo.Inteiro))

        'Adiciona o parametro TipoDocumento ao canal
        If Len(TipoDocumento) > 0 Then DLLG2_AdicionaParam(DLLG2Handle, "TipoDocumento", TipoDocumento, GetTipoCampo(TipoCampo.Texto))

        'Aguarda a leitura
        DefineTimeout(TIMEOUT_LEITURAMFD)

        'Executando comando
        If DLLG2_ExecutaComando(DLLG2Handle, "EmiteLeituraFitaDetalhe") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub
    End Sub

    Private Sub DefineTimeout(Tempo As Integer)
        'Define o timeout
        DLLG2_DefineTimeout(DLLG2Handle, Tempo)
    End Sub

    ''' <summary>
    ''' The buffer is refilled with 4000 spaces before each read, so text from an earlier chunk
    ''' cannot remain. Its length must match the 4000 passed to DLLG2_Retorno.
    ''' </summary>
    Private Sub LeImpressao(ByRef TextoImpressao As String)
        'Limpa parametros carregados
        DLLG2_LimpaParams(DLLG2Handle)

        'Executando comando
        If DLLG2_ExecutaComando(DLLG2Handle, "LeImpressao") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Sub

        'Faz a captura do texto
        TextoImpressao = Space(4000)
        DLLG2_Retorno(DLLG2Handle, 0, "TextoImpressao", 0, TextoImpressao, 4000)
    End Sub

#End Region

#Region "Funções Implementadas FiscNet 07/04"

    Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements IECF.CadastrarAliquota

    End Sub

    Public ReadOnly Property CCF As String Implements IECF_INFORMACOES.CCF
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "CCF", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(10)
            Dim Char_ As String = String.Empty

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 10)

            'Rotina para Tratar Acentos
            Dim ArrayChar As Char() = ValorRetorno.ToArray
            Dim Int_ As Int32 = 0
            ' The value is copied up to the first NUL, so the 10-char buffer must contain one, or
            ' the loop runs past the end and throws.
            While ArrayChar(Int_) <> Chr(0)
                Char_ += ArrayChar(Int_)
                Int_ += 1
            End While
            ' Padded to six digits, so 42 becomes "000042"; a value of more than six digits is
            ' kept whole.
            Dim I As Int32 = CInt(Char_)

            'Retorna valor
            'retorna com 6 digitos obrigátorio para a portaria
            Return CStr(I.ToString("000000"))
        End Get
    End Property

    Public ReadOnly Property CDC As String Implements IECF_INFORMACOES.CDC
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "CDC", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(10)
            Dim Char_ As String = String.Empty

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 10)

            'Rotina para Tratar Acentos
            Dim ArrayChar As Char() = ValorRetorno.ToArray
            Dim Int_ As Int32 = 0
            ' Same NUL-terminated copy and six-digit padding as CCF; the 10-char buffer must hold
            ' a NUL.
            While ArrayChar(Int_) <> Chr(0)
                Char_ += ArrayChar(Int_)
                Int_ += 1
            End While
            Dim I As Int32 = CInt(Char_)

            'Retorna valor
            Return CStr(I.ToString("000000"))
        End Get
    End Property

    ''' <summary>
    ''' The full 50-char buffer is returned untrimmed, so callers get the value followed by whatever
    ''' the rest of the buffer holds.
    ''' </summary>
    Public ReadOnly Property CNPJUsuario As String Implements IECF_INFORMACOES.CNPJUsuario
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o texto que será retornado
            'CNPJ
            DLLG2_AdicionaParam(DLLG2Handle, "NomeTexto", "CNPJ", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorTexto", 0, ValorRetorno, 50)

            'Retorna valor
            Return ValorRetorno
        End Get
    End Property

    Public ReadOnly Property CRO As String Implements IECF_INFORMACOES.CRO
        Get

            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "CRO", GetTipoCampo(TipoCampo.Inteiro))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(10)
            Dim Char_ As String = String.Empty

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 10)

            'Rotina para Tratar Acentos
            Dim ArrayChar As Char() = ValorRetorno.ToArray
            Dim Int_ As Int32 = 0
            ' Same NUL-terminated copy and six-digit padding as CCF.
            While ArrayChar(Int_) <> Chr(0)
                Char_ += ArrayChar(Int_)
                Int_ += 1
            End While
            Dim I As Int32 = CInt(Char_)

            'Retorna valor
            Return CStr(I.ToString("000000"))
        End Get
    End Property

    Public ReadOnly Property CRZ As String Implements IECF_INFORMACOES.CRZ
        Get

            'Limpa parametros carregados 
            DLLG2_LimpaParams(DLLG2Handle)
            ' Clears the channel inline with the same two steps as ZerarEstado.
            CodErro = 0

            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "CRZ", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(10)
            Dim Char_ As String = String.Empty

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 10)

            'Rotina para Tratar Acentos
            Dim ArrayChar As Char() = ValorRetorno.ToArray
            Dim Int_ As Int32 = 0
            ' Same NUL-terminated copy and six-digit padding as CCF.
            While ArrayChar(Int_) <> Chr(0)
                Char_ += ArrayChar(Int_)
                Int_ += 1
            End While
            Dim I As Int32 = CInt(Char_)

            'Retorna valor
            Return CStr(I.ToString("000000"))
        End Get
    End Property

    ''' <summary>
    ''' CER never throws. Any failure, including a communication error, is logged and the getter
    ''' returns 0, which reaches the caller as "0" rather than a six-digit string. The counter index
    ''' comes from the report name, so an unknown name reads CER[1].
    ''' </summary>
    Public ReadOnly Property CER(nomeGerencial As String) As String
        Get

            Dim codigoGerencial As Short
            Try
                'Zera retorno, código e limpa recursos da função anterior
                ZerarEstado()

                'Identifica o codigo de acordo com o nome do gerencial
                codigoGerencial = GetCodigoGerencialByName(nomeGerencial)

                'Seta o Inteiro que será retornado
                DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", String.Format("CER[{0}]", codigoGerencial), GetTipoCampo(TipoCampo.Texto)) 'Padrão.

                'Executando comando
                If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

                'Inicializa o retorno com o tamanho máximo do parâmetro
                ValorRetorno = Space(6)
                Dim Char_ As String = String.Empty

                'Faz a captura do texto
                DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 6)

                'Rotina para Tratar Acentos
                Dim ArrayChar As Char() = ValorRetorno.ToArray
                Dim Int_ As Int32 = 0
                ' The buffer here is only 6 chars, so a value must leave room for the NUL or the
                ' copy runs past the end.
                While ArrayChar(Int_) <> Chr(0)
                    Char_ += ArrayChar(Int_)
                    Int_ += 1
                End While
                Dim I As Int32 = CInt(Char_)

                'Retorna valor
                Return CStr(I.ToString("000000"))

            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return 0
            End Try

        End Get
    End Property

    Public ReadOnly Property DadosReducaoZ As ReducaoZ Implements IECF_INFORMACOES.DadosReducaoZ
        Get
            Throw New NotImplementedException
        End Get
    End Property

    ''' <summary>
    ''' The device date is split on "/" in day/month/year order: data(0) is the day, data(1) the
    ''' month and data(2) the year. A value with fewer than three parts throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public ReadOnly Property DataEmissaoRodape As Date Implements IECF_INFORMACOES.DataEmissaoRodape
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta a data que será retornada
            DLLG2_AdicionaParam(DLLG2Handle, "NomeData", "DataUltimoDoc", GetTipoCampo(TipoCampo.Texto))
            If DLLG2_ExecutaComando(DLLG2Handle, "LeData") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorData", 0, ValorRetorno, 50)
            Dim data() As String
            data = ValorRetorno.Trim.Split("/")

            'Retorna valor
            Dim d As New DateTime(CInt(data(2)), CInt(data(1)), CInt(data(0)))
            Return d
        End Get
    End Property

    Public ReadOnly Property DataEmissaoZ As Date Implements IECF_INFORMACOES.DataEmissaoZ
        Get

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Date and hour come from two separate commands. If the device clock passes midnight between
    ''' them, the result combines the earlier day with the later time.
    ''' </summary>
    Public ReadOnly Property DataHoraAtual As Date Implements IECF_INFORMACOES.DataHoraAtual
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            '1- DATA E HORA
            'Seta o Inteiro que será retornado 
            DLLG2_AdicionaParam(DLLG2Handle, "NomeData", "Data", GetTipoCampo(TipoCampo.Texto))
            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeData") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorData", 0, ValorRetorno, 50)
            Dim data() As String
            data = ValorRetorno.Trim.Split("/")

            'Executando comando
            DLLG2_AdicionaParam(DLLG2Handle, "NomeHora", "Hora", GetTipoCampo(TipoCampo.Texto))
            If DLLG2_ExecutaComando(DLLG2Handle, "LeHora") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorHora", 0, ValorRetorno, 50)
            Dim hora() As String
            hora = ValorRetorno.Trim.Split(":")

            'Retorna valor
            Dim dataeHora As New DateTime(CInt(data(2)), CInt(data(1)), CInt(data(0)), CInt(hora(0)), CInt(hora(1)), CInt(hora(2)))
            Return dataeHora

        End Get
    End Property

    ''' <summary>
    ''' Reads the current CRZ and runs a memory-fiscal read of that single reduction to destination
    ''' "S". The date is taken from the text returned. EmitirLeituraMF sets the timeout to 180, and
    ''' it is still 180 when this getter returns.
    ''' </summary>
    Public ReadOnly Property DataInstalacaoSB As Date Implements IECF_INFORMACOES.DataInstalacaoSB
        Get
            Dim dataInstalacao As DateTime = Nothing
            Dim CRZ As Integer
            Dim CRO As Integer

            LeInteiro("CRZ", CRZ)
            LeInteiro("CRO", CRO)
            'CRO foi implementado para trabalhar acumulada à CRZ

            EmitirLeituraMF(DataInicial:=String.Empty, DataFinal:=String.Empty, ReducaoInicial:=CRZ, ReducaoFinal:=CRZ, Destino:="S", LeituraSimplificada:="False", Operador:=String.Empty)
            Dim textoImpressao As String = String.Empty
            LeImpressao(textoImpressao)
            ' Only the first LeImpressao chunk (up to 4000 chars) is searched, so "SOFTWARE B" and
            ' the 188 chars after it (144 + 44) must arrive in that chunk. The date is the 11
            ' chars at offset 7 of the slice. If the marker is absent, IndexOf gives -1 and the
            ' slice starts at offset 143.
            Dim strData As String = textoImpressao.Substring(textoImpressao.IndexOf("SOFTWARE B") + 144, 44) 'Pega a String da sua próxima até seu final
            Dim DataMovimentoSubstr As String = strData.Substring(7, 11)
            dataInstalacao = CDate(DataMovimentoSubstr)

            Return dataInstalacao
        End Get
    End Property

    ''' <summary>
    ''' Reads "DataAbertura" and splits it in the same day/month/year order as DataEmissaoRodape.
    ''' </summary>
    Public ReadOnly Property DataMovimento As Date Implements IECF_INFORMACOES.DataMovimento
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            '1- DATA Movimento
            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeData", "DataAbertura", GetTipoCampo(TipoCampo.Texto))
            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeData") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorData", 0, ValorRetorno, 50)
            Dim data() As String
            data = ValorRetorno.Trim.Split("/")

            'Retorna valor
            Dim d As New DateTime(CInt(data(2)), CInt(data(1)), CInt(data(0)))
            Return d
        End Get
    End Property

    Public ReadOnly Property DataMovimentoRZ As Date Implements IECF_INFORMACOES.DataMovimentoRZ
        Get

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property GNF As String Implements IECF_INFORMACOES.GNF
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "GNF", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(10)
            Dim Char_ As String = String.Empty

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 10)

            'Rotina para Tratar Acentos
            Dim ArrayChar As Char() = ValorRetorno.ToArray
            Dim Int_ As Int32 = 0
            ' Same NUL-terminated copy and six-digit padding as CCF.
            While ArrayChar(Int_) <> Chr(0)
                Char_ += ArrayChar(Int_)
                Int_ += 1
            End While
            Dim I As Int32 = CInt(Char_)

            'Retorna valor
            Return CStr(I.ToString("000000"))
        End Get
    End Property

    ''' <summary>
    ''' CDec follows the current culture's separators when parsing the amount.
    ''' </summary>
    Public ReadOnly Property GrandeTotal As Decimal Implements IECF_INFORMACOES.GrandeTotal
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o valor que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeDadoMonetario", "GT", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeMoeda") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorMoeda", 0, ValorRetorno, 50)

            'Retorna valor
            Return CDec(ValorRetorno.Trim)
        End Get
    End Property

    Public ReadOnly Property GRG As String Implements IECF_INFORMACOES.GRG
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "GRG", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(10)
            Dim Char_ As String = String.Empty

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 10)

            'Rotina para Tratar Acentos
            Dim ArrayChar As Char() = ValorRetorno.ToArray
            Dim Int_ As Int32 = 0
            ' Same NUL-terminated copy and six-digit padding as CCF.
            While ArrayChar(Int_) <> Chr(0)
                Char_ += ArrayChar(Int_)
                Int_ += 1
            End While
            Dim I As Int32 = CInt(Char_)

            'Retorna valor
            Return CStr(I.ToString("000000"))
        End Get
    End Property

    ''' <summary>
    ''' This getter does not clear the channel before adding NomeHora, so it depends on the previous
    ''' command having left the channel clear.
    ''' </summary>
    Public ReadOnly Property HoraEmissaoRodape As Date Implements IECF_INFORMACOES.HoraEmissaoRodape
        Get

            DLLG2_AdicionaParam(DLLG2Handle, "NomeHora", "HoraUltimoDoc", GetTipoCampo(TipoCampo.Texto))
            If DLLG2_ExecutaComando(DLLG2Handle, "LeHora") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorHora", 0, ValorRetorno, 50)
            Dim hora() As String
            ' The hour is split into hour, minute and second. The day comes from
            ' DataEmissaoRodape, which is evaluated three times below, each a separate LeData
            ' command run after the hour was read.
            hora = ValorRetorno.Trim.Split(":")

            'Retorna valor
            Dim hora_ As New DateTime(DataEmissaoRodape.Year, DataEmissaoRodape.Month, DataEmissaoRodape.Day, CInt(hora(0)), CInt(hora(1)), CInt(hora(2)))
            Return hora_
        End Get
    End Property

    Public ReadOnly Property HoraEmissaoZ As Date Implements IECF_INFORMACOES.HoraEmissaoZ
        Get

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property HoraInstalacaoSB As Date Implements IECF_INFORMACOES.HoraInstalacaoSB
        Get
            Dim horaInstalacao As DateTime = Nothing
            Dim CRZ As Integer
            Dim CRO As Integer

            LeInteiro("CRZ", CRZ)
            LeInteiro("CRO", CRO)
            'CRO foi implementado para trabalhar acumulada à CRZ

            EmitirLeituraMF(DataInicial:=String.Empty, DataFinal:=String.Empty, ReducaoInicial:=CRZ, ReducaoFinal:=CRZ, Destino:="S", LeituraSimplificada:="False", Operador:=String.Empty)
            Dim textoImpressao As String = String.Empty
            LeImpressao(textoImpressao)
            ' Same slice as DataInstalacaoSB; the time is the 8 chars at offset 18.
            Dim strHora As String = textoImpressao.Substring(textoImpressao.IndexOf("SOFTWARE B") + 144, 44) 'Pega a String da sua próxima até seu final
            Dim HoraMovimentoSubstr As String = strHora.Substring(18, 8)
            horaInstalacao = CDate(HoraMovimentoSubstr)

            Return horaInstalacao
        End Get
    End Property

    Public ReadOnly Property IAT As Char Implements IECF_INFORMACOES.IAT
        Get

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returned untrimmed, like CNPJUsuario.
    ''' </summary>
    Public ReadOnly Property InscricaoEstadualUsuario As String Implements IECF_INFORMACOES.InscricaoEstadualUsuario
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o texto que será retornado
            'IE
            DLLG2_AdicionaParam(DLLG2Handle, "NomeTexto", "IE", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorTexto", 0, ValorRetorno, 50)

            'Retorna valor
            Return ValorRetorno
        End Get
    End Property

    Public ReadOnly Property InscricaoMunicipal As String Implements IECF_INFORMACOES.InscricaoMunicipal
        Get
            Throw New NotImplementedException
        End Get
    End Property

    ''' <summary>
    ''' Returned untrimmed, like CNPJUsuario.
    ''' </summary>
    Public ReadOnly Property MarcaECF As String Implements IECF_INFORMACOES.MarcaECF
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o texto que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeTexto", "Marca", GetTipoCampo(TipoCampo.Texto))
            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property
            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)
            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorTexto", 0, ValorRetorno, 50)

            'Retorna valor
            Return ValorRetorno
        End Get
    End Property

    Public ReadOnly Property MFAdicional As String Implements IECF_INFORMACOES.MFAdicional
        Get

            Dim CRZ As Integer
            Dim CRO As Integer
            LeInteiro("CRZ", CRZ)
            LeInteiro("CRO", CRO)
            'CRO foi implementado para trabalhar acumulada à CRZ
            EmitirLeituraMF(DataInicial:=String.Empty, DataFinal:=String.Empty, ReducaoInicial:=CRZ, ReducaoFinal:=CRZ, Destino:="S", LeituraSimplificada:="False", Operador:=String.Empty)
            Dim textoImpressao As String = String.Empty
            LeImpressao(textoImpressao)
            ' Takes the single char 24 positions past "FAB:". A digit there returns a single
            ' space, and any other char is returned as is.
            Dim Subs As String = textoImpressao.Substring(textoImpressao.IndexOf("FAB:") + 24, 1) 'Pega a String da sua próxima até seu final
            If IsNumeric(Subs) Then
                Return Space(1) 'Não existe MF Adicional impresso para essa versão utilizada
            Else
                Return Subs
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returned untrimmed, like CNPJUsuario.
    ''' </summary>
    Public ReadOnly Property ModeloECF As String Implements IECF_INFORMACOES.ModeloECF
        Get

            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o texto que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeTexto", "Modelo", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorTexto", 0, ValorRetorno, 50)

            'Retorna valor
            Return ValorRetorno
        End Get
    End Property

    ''' <summary>
    ''' The COO text is parsed into an Integer and returned as String, so leading zeros are dropped:
    ''' "000123" comes back as "123". CCF and CRZ, by contrast, are padded to six digits. A
    ''' non-numeric buffer throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property NumeroCupom As String Implements IECF_INFORMACOES.NumeroCupom
        Get

            '7- COO
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o Inteiro que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeInteiro", "COO", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeInteiro") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorInteiro", 0, ValorRetorno, 50)

            'Retorna valor
            Dim NrCupomFiscal As Integer = ValorRetorno.Split(Chr(0))(0).Trim()
            Return NrCupomFiscal
        End Get
    End Property

    Public ReadOnly Property NumeroCupomFiscal As String Implements IECF_INFORMACOES.NumeroCupomFiscal
        Get
            Return Me.NumeroCupom
        End Get
    End Property

    Public ReadOnly Property NumeroCupomReducao As String Implements IECF_INFORMACOES.NumeroCupomReducao
        Get
            Dim Dados As String
            Try

                Dados = DadosUltimaReducaoZ()
                Throw New NotImplementedException
            Catch ex As Exception
                Throw New NotImplementedException
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Only the first 20 chars are kept and NUL chars are removed from them; spaces are not
    ''' trimmed.
    ''' </summary>
    Public ReadOnly Property NumeroFabricacao As String Implements IECF_INFORMACOES.NumeroFabricacao
        Get

            Dim intTamanho As Short
            Dim numeroSerie As String
            Dim caracteresSerie As Char()

            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o texto que será retornado
            'NumeroSerieECF
            DLLG2_AdicionaParam(DLLG2Handle, "NomeTexto", "NumeroSerieECF", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorTexto", 0, ValorRetorno, 50)
            intTamanho = ValorRetorno.Length
            numeroSerie = New String(Left(ValorRetorno, 20))

            'Retorna valor
            Dim Nr As Integer
            caracteresSerie = numeroSerie.ToCharArray()
            numeroSerie = String.Empty
            For Each c As Char In caracteresSerie
                'Tabela ASCII
                Nr = AscW(c)
                If Not Nr = 0 Then
                    numeroSerie += c
                End If
            Next
            Return numeroSerie

        End Get
    End Property

    Public ReadOnly Property NumeroSequencial As Integer Implements IECF_INFORMACOES.NumeroSequencial
        Get
            ' MemoriaFiscal.txt is the same file EmitirMemoriaFiscal writes as MEMORIAFISCAL.txt,
            ' because Windows file names ignore case. That file must have been produced in file
            ' mode first.
            Dim Path As String = System.IO.Path.Combine(MireriaConfig.PAF_PastaMemoriaFiscal, "MemoriaFiscal.txt")
            If Not IO.File.Exists(Path) Then
                Throw New FileNotFoundException("Arquivo da memória fiscal não foi encontrado.")
            End If
            Dim readMF As IO.StreamReader = New IO.StreamReader(Path)
            Dim TextoMF As String = readMF.ReadToEnd
            readMF.Close()
            ' Takes the 3 chars after "ECF:"; if the marker is missing, IndexOf gives -1 and the
            ' read starts at offset 3. The string is converted to Integer on return, so non-digits
            ' throw InvalidCastException.
            Dim NumSeq As String = TextoMF.Substring(TextoMF.IndexOf("ECF:") + 4, 3) 'Pega a String da sua próxima até seu final

            Return NumSeq
        End Get
    End Property

    Public ReadOnly Property NumeroUsuario As Integer Implements IECF_INFORMACOES.NumeroUsuario
        Get
            Dim Path As String = System.IO.Path.Combine(MireriaConfig.PAF_PastaMemoriaFiscal, "MemoriaFiscal.txt")
            If Not IO.File.Exists(Path) Then
                Throw New FileNotFoundException("Arquivo da memória fiscal não foi encontrado.")
            End If
            Dim readMF As IO.StreamReader = New IO.StreamReader(Path)
            Dim TextoMF As String = readMF.ReadToEnd
            readMF.Close()
            ' Takes the 4 chars after "LJ:", converted to Integer on return like NumeroSequencial.
            Dim Loja As String = TextoMF.Substring(TextoMF.IndexOf("LJ:") + 3, 4) 'Pega a String da sua próxima até seu final
            Return Loja
        End Get
    End Property

    Public ReadOnly Property SubTotalCupomFiscal As Decimal Implements IECF_INFORMACOES.SubTotalCupomFiscal
        Get
            Dim Subtotal As Decimal
            Subtotal = Nothing

            Return Subtotal

        End Get
    End Property

    ''' <summary>
    ''' Returned untrimmed, like CNPJUsuario.
    ''' </summary>
    Public ReadOnly Property TipoECF As String Implements IECF_INFORMACOES.TipoECF
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o texto que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeTexto", "TipoECF", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorTexto", 0, ValorRetorno, 50)

            'Retorna valor
            Return ValorRetorno 'ECF COGUM OU ECF TRADICIONAL
        End Get
    End Property

    Public ReadOnly Property VendaBrutaDiariaAnterior As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAnterior
        Get
            Dim Valor As Decimal
            Valor = Nothing
            Return Valor
        End Get
    End Property

    Public ReadOnly Property VendaBrutaDiariaAtual As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAtual
        Get
            Dim Valor As Decimal
            Valor = Nothing
            Return Valor
        End Get
    End Property

    ''' <summary>
    ''' Returned untrimmed, like CNPJUsuario.
    ''' </summary>
    Public ReadOnly Property VersaoSB As String Implements IECF_INFORMACOES.VersaoSB
        Get
            'Zera retorno, código e limpa recursos da função anterior
            ZerarEstado()

            'Seta o texto que será retornado
            DLLG2_AdicionaParam(DLLG2Handle, "NomeTexto", "VersaoSW", GetTipoCampo(TipoCampo.Texto))

            'Executando comando
            If DLLG2_ExecutaComando(DLLG2Handle, "LeTexto") > 0 Then ProcessarRetorno() Else Throw New Exception("Erro de comunicação com o ECF.") : Exit Property

            'Inicializa o retorno com o tamanho máximo do parâmetro
            ValorRetorno = Space(50)

            'Faz a captura do texto
            DLLG2_Retorno(DLLG2Handle, 0, "ValorTexto", 0, ValorRetorno, 50)

            'Retorna valor
            Return ValorRetorno
        End Get
    End Property

#End Region

End Class
End Namespace

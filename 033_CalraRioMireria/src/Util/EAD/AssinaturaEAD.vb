' Signs a file through one of two native routes, chosen by the configured printer model.
' AssinarArquivo dispatches either to AssinarDaruma, which calls DarumaFW with a private key file
' kept under the executable folder, or to AssinarBematech, which calls generateEAD from a native
' library with the key pair held in Informacoes. Only the generateEAD route returns its cEAD
' buffer; the other returns an empty string.
Imports System.Runtime.InteropServices
Imports Mireria
Imports Mireria.Configuracao.Fiscal

Namespace Util.EAD
Public Class AssinaturaEAD
    Private Declare Function generateEAD Lib "sign_bema.dll" Alias "generateEAD" (ByVal cNomeArquivo As String,
                                           ByVal cChavePublica As String,
                                           ByVal cChavePrivada As String,
                                           ByVal cEAD As String,
                                           ByVal iSign As Integer) As Integer

    Public Shared Function AssinarArquivo(arquivo As String, Optional gerarArquivoTxt As Boolean = False) As String
        If Configuracao.MireriaConfig.TEF_ModeloImpressora = Configuracao.Fiscal.Modelos.Modelo.Daruma Then
            Return AssinarDaruma(arquivo)
        Else
            Return AssinarBematech(arquivo, gerarArquivoTxt)
        End If

    End Function

    Private Shared Function AssinarBematech(arquivo As String, Optional gerarArquivoTxt As Boolean = False) As String
        ' A 256-character string of spaces is passed as cEAD for the native call to write into,
        ' and it is returned without trimming.
        Dim nomeArquivo As String = Space(256), cRetorno As Integer

        If gerarArquivoTxt Then
            cRetorno = generateEAD(arquivo, Configuracao.Informacoes.ChavePublica, Configuracao.Informacoes.ChavePrivada, nomeArquivo, 0)
        Else
            cRetorno = generateEAD(arquivo, Configuracao.Informacoes.ChavePublica, Configuracao.Informacoes.ChavePrivada, nomeArquivo, 1)
        End If

        'trata retorno
        If cRetorno = 0 Then
            ' A return of 0 from generateEAD is treated as failure and raised as an exception.
            Throw New Exception("Erro na assinar digitalmente o arquivo.")
        End If

        Return nomeArquivo
    End Function

    Private Shared Function AssinarDaruma(arquivo As String) As String

        Dim chavePrivada As String = $"{Configuracao.Informacoes.PastaExecutavel()}\PAF-ECF\RSA\RSA_Daruma.key"
        DarumaFW.eRSAAssinarArquivo_ECF_Daruma(arquivo, chavePrivada)
        ' This route always returns an empty string.
        Return ""

    End Function
End Class
End Namespace

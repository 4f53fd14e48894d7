Imports System.Reflection

''' <summary>
''' Fixed facts about the running program: its folder, name, version and the INI files of the
''' fiscal printer libraries that sit beside the executable.
''' </summary>
Public Class Informacoes

    Public Const NomeComercial As String = "Mireria"

    Public Const ElginArquivoConfig As String = "Elgin.ini"

    Public Const SwedaArquivoConfig As String = "Sweda.ini"

    ''' <summary>
    ''' The folder of the program's files, without a trailing separator, so callers append
    ''' "\Cache\cache.mdb" and the like.
    ''' </summary>
    Public Shared Function PastaExecutavel() As String
        Return My.Application.Info.DirectoryPath
    End Function

    ''' <summary>
    ''' Version of the program that is running (the entry assembly), or of this library when
    ''' there is none.
    ''' </summary>
    Public Shared ReadOnly Property Versao As String
        Get
            Dim programa As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
            Return programa.GetName().Version.ToString()
        End Get
    End Property

    Public Shared ReadOnly Property BematechArquivoConfigIni As String
        Get
            Return IO.Path.Combine(PastaExecutavel(), "BemaFI32.ini")
        End Get
    End Property

    ''' <summary>
    ''' The MD5 of the program's executable, as "MD-5: " and the hash in hex; set at start by 033's
    ''' PAFCore.GerarMD5 when the PAF-ECF is enabled.
    ''' </summary>
    Public Shared Property MD5 As String = String.Empty

    ''' <summary>
    ''' True while the program cannot reach its database server (033's ConexaoServidorUtils keeps it).
    ''' </summary>
    Public Shared Property SistemaOFFLINE As Boolean

    ''' <summary>
    ''' True while the BriveVo back office answers (033's VerificarConectividadeBriveVoWorker keeps it).
    ''' </summary>
    Public Shared Property BriveVoOnLine As Boolean

    ''' <summary>
    ''' True when the SEFAZ is known to be off line; 003's FormIteracaoServico reads it before sending an NFC-e.
    ''' </summary>
    Public Shared Property SefazOFFLINE As Boolean

    ' The PAF-ECF developer identification that the fiscal reports and the PAF files print. The
    ' program's files give none of it, so each is empty.
    Public Shared Function CNPJ() As String
        Return String.Empty
    End Function

    Public Shared Function RazaoSocial() As String
        Return String.Empty
    End Function

    Public Shared Function Endereco() As String
        Return String.Empty
    End Function

    Public Shared Function Fone() As String
        Return String.Empty
    End Function

    Public Shared Function Contato() As String
        Return String.Empty
    End Function

    Public Const InscricaoEstadual As String = ""
    Public Const InscricaoMunicipal As String = ""
    Public Const Denominacao As String = ""
    Public Const NomePAF_ECF As String = ""
    Public Const VersaoER_PAF_ECF As String = ""
    Public Const ArquivoConfigPAF_ECF As String = ""
    Public Const NomeMireriaLib1 As String = ""
    Public Const MD5Aplicativo As String = ""
    Public Const MD5Bematech As String = ""
    Public Const MD5Daruma As String = ""
    Public Const MD5Elgin As String = ""
    Public Const MD5Epson As String = ""
    Public Const MD5Sweda As String = ""
    Public Const MD5Urano As String = ""
    Public Const MD5Lib1 As String = ""
    Public Const ChavePublica As String = ""
    Public Const ChavePrivada As String = ""

End Class

' Plain data model deriving from ModeloBase in which every property is a String, with no logic,
' parsing or validation of its own. Any formatting or checking of these values has to happen in
' the code that fills or reads them.
Namespace ModeloPAF
    Public Class R01
        Inherits Modelo.ModeloBase

        Public Property Tipo As String
        Public Property NumeroFabricacao As String
        Public Property MFAdicional As String
        Public Property TipoECF As String
        Public Property MarcaECF As String
        Public Property ModeloECF As String
        Public Property VersaoSB As String
        Public Property DataInstalacaoSB As String
        Public Property HoraInstalacaoSB As String
        Public Property NumeroSequencialECF As String
        Public Property CNPJUsuario As String
        Public Property IEUsuario As String
        Public Property CNPJDesenvolvedora As String
        Public Property IEDesenvolvedora As String
        Public Property IMDesenvolvedora As String
        Public Property DenominacaoDesenvolvedora As String
        Public Property NomePAFECF As String
        Public Property VersaoPAFECF As String
        Public Property CodigoMD5 As String
        ''' <summary>
        ''' The dates, like the installation date and time above, are kept as raw strings, so no
        ''' date arithmetic or comparison happens here.
        ''' </summary>
        Public Property DataInicial As String
        Public Property DataFinal As String
        Public Property VersaoERPAFECF As String
        Public Property LojaOrigem As String

    End Class
End Namespace

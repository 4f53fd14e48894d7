Namespace DLL.Configuracao
Public Class DLLApiConfig
    Public Property Endereco As String
    Public Property Loja As String
    Public Property Terminal As String
    Public Property HabilitarCieloPremia As Boolean

    Public Property Operador As String
    Public Property ParametrosAdicionais As String
    Public Property Circula12 As String
    Public Property Restricoes As String

    ''' <summary>
    ''' The False initializer is always overwritten by the constructor, which copies the gerarLog
    ''' argument (default False).
    ''' </summary>
    Public Property GerarLog As Boolean = False

    ''' <summary>
    ''' Each parameter has the same name as a property, and Visual Basic ignores case, so gerarLog
    ''' also matches GerarLog; every assignment below needs Me., or it would only write back to the
    ''' parameter.
    ''' </summary>
    Sub New(Endereco As String,
            Loja As String,
            Terminal As String,
            HabilitarCieloPremia As Boolean,
            Operador As String,
            ParametrosAdicionais As String,
            Restricoes As String,
            BandeirasPersonalizadas As Dictionary(Of String, String),
            Circular As String,
            Optional gerarLog As Boolean = False)
        Me.Endereco = Endereco
        Me.Loja = Loja
        Me.Terminal = Terminal
        Me.HabilitarCieloPremia = HabilitarCieloPremia
        Me.Operador = Operador
        Me.ParametrosAdicionais = ParametrosAdicionais
        Me.Restricoes = Restricoes
        Me.BandeirasPersonalizadas = BandeirasPersonalizadas
        ' Circula12 is filled from the Circular argument, not from a parameter of the same name.
        Me.Circula12 = Circular
        Me.GerarLog = gerarLog
    End Sub

    ''' <summary>
    ''' Holds the caller's dictionary object itself, so later changes by the caller show here;
    ''' Nothing is accepted unchecked.
    ''' </summary>
    Public Property BandeirasPersonalizadas As Dictionary(Of String, String)

End Class
End Namespace

''' <summary>
''' Exception for Daruma printer failures that can carry an error code. The first constructor casts
''' a DarumaCodigoDeErro.Codigo into its own CodigoErro, keeping the integer value. The message-only
''' constructor leaves Codigo at 0, which reads as CupomFiscalAberto.
''' </summary>
Public Class DarumaException
    Inherits Exception

    Private codigoInterno As CodigoErro

    Public Sub New(mensagem As String, codigoDeErro As DarumaCodigoDeErro.Codigo)
        MyBase.New(mensagem)
        Codigo = CType(codigoDeErro, CodigoErro)
    End Sub

    Public Sub New(mensagem As String)
        MyBase.New(mensagem)
    End Sub

    Public Property Codigo As CodigoErro
        Get
            Return codigoInterno
        End Get
        Set(value As CodigoErro)
            codigoInterno = value
        End Set
    End Property

    Public Enum CodigoErro As Integer
        CupomFiscalAberto = 0
        ErroDeComunicacao = 1
    End Enum

End Class

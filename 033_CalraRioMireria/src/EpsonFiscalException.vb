''' <summary>
''' Exception for Epson fiscal printer failures with an optional CodigoErro: open receipt,
''' communication error, JornadaFechada or JornadaAberta. When built from a message alone, Codigo
''' stays 0, which reads as CupomFiscalAberto.
''' </summary>
Public Class EpsonFiscalException
    Inherits Exception

    Private codigoInterno As CodigoErro

    Public Sub New(m As String)
        MyBase.New(m)
    End Sub

    Public Sub New(m As String, c As CodigoErro)
        MyBase.New(m)
        codigoInterno = c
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
        JornadaFechada = 2
        JornadaAberta = 3
    End Enum

End Class

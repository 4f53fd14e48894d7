''' <summary>
''' Lists numbered error kinds used for Daruma printer errors.
''' </summary>
Public Class DarumaCodigoDeErro

    Public Enum Codigo As Integer
        CupomFiscalAberto = 0
        ErroDeComunicacao = 1
        RelatorioNaoImpresso = 2
    End Enum

End Class

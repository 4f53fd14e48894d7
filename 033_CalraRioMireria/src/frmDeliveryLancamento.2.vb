Imports System.ComponentModel

Partial Public Class frmDeliveryLancamento
    Inherits Form

    ''' <summary>
    ''' Enumerator das formas de pagamento
    ''' 1	Dinheiro
    ''' 2	Cartão
    ''' 3	Pix Off
    ''' 4	Duplicata
    ''' </summary>
    Private Enum FormaPagtoEnum As Integer
        ''' <summary>
        ''' Zero is the default value, so an unset variable reads as NENHUM.
        ''' </summary>
        <Description("NENHUM")>
        NENHUM = 0

        ''' <summary>
        ''' Label prefixes repeat the integer values; keep them in step.
        ''' </summary>
        <Description("1 - Dinheiro")>
        DINHEIRO = 1

        <Description("2 - Cartão")>
        CARTAO = 2

        <Description("3 - Pix Off")>
        PIX_OFF = 3

        <Description("4 - Duplicata")>
        DUPLICATA = 4
    End Enum

End Class

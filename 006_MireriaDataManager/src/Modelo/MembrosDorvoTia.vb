Namespace Modelo
    ' Members 032_DorvoTiaLib's conversions read and write (v2 API orders, receivables, cards and
    ' products). The tables have no columns for them: they live only in memory.

    Partial Public Class Pedido
        ''' <summary>The sale was read from the API.</summary>
        <IgnorarPropriedade>
        Public Property online As Boolean
    End Class

    Partial Public Class ContasReceber
        ''' <summary>ChaveSMobile of the payment this receivable belongs to.</summary>
        <IgnorarPropriedade>
        Public Property ChavePagamentoID As String
    End Class

    Partial Public Class Cartao
        ''' <summary>The API's card-brand code (tBand).</summary>
        <IgnorarPropriedade>
        Public Property brivevo_bandeira_id As String
    End Class

    Partial Public Class MercadoriaLoja
        <IgnorarPropriedade>
        Public Property BriveVo_Atributos As String
    End Class
End Namespace

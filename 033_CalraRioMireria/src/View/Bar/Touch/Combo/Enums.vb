Namespace View.Bar.Touch.Combo
Public Class Enums
    Public Enum TipoCombo
        Flexivel = 0
        Fixo = 1
    End Enum

    Public Enum TipoFaturamento
        ProdutoFinal = 0
        ItensDoCombo = 1
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches neither member; pricing then falls back to the
    ''' average.
    ''' </summary>
    Public Enum TipoCalculoPizza
        MediaDePreco = 1
        MaiorPreco = 2
    End Enum

    Enum TipoPassoAPasso
        NONE 'Mostra o produto final
        OpcoesCombos  'Refrigerante médio, Batata média ...
        Adicionais    'Bacon, cebola, ovo ...
        Observacoes
    End Enum
End Class
End Namespace

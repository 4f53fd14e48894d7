''' <summary>
''' Declares two enums whose members carry explicit Integer values starting at zero.
''' </summary>
Public Enum TipoImpressoraRestaurante
    BAR = 0
    COZINHA = 1
End Enum
Public Enum SituacaoFiscal
    ReducaoZPendenteLimiteFiscal = 0
    ReducaoZPendenteEmVendas = 1
    ReducaoZEmitida = 2
End Enum

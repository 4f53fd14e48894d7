Namespace PrintManager.Enums
''' <summary>
''' ESQUERDA is zero and so the default, not PADRAO.
''' </summary>
Public Enum TipoAlinhamento
    Esquerda
    PADRAO
    Direita
    CENTRALIZADO
    ' Names the callers use: Centro is the centred alignment; Justificado lines come laid out
    ' by the caller; Ignorar leaves the placing to the printer (QR code lines).
    Centro = CENTRALIZADO
    Justificado = 4
    Ignorar = 5
End Enum
End Namespace

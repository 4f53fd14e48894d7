Namespace PrintManager.Enums
''' <summary>
''' ESQUERDA is zero and so the default, not PADRAO.
''' </summary>
Public Enum TipoAlinhamento
    ESQUERDA
    PADRAO
    DIREITA
    CENTRALIZADO
End Enum
End Namespace

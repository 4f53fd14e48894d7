Namespace PrintManager.Enums
''' <summary>
''' Values count up from zero in declaration order, so PADRAO is the default.
''' </summary>
Public Enum TipoFonte
    PADRAO
    MONO
    ROBOTO
    COUSINE
End Enum
End Namespace

Namespace PrintManager.Enums
''' <summary>
''' Values count up from zero in declaration order, so PADRAO is the default.
''' </summary>
Public Enum TipoFonte
    PADRAO
    MONO
    ROBOTO
    COUSINE
    ' Names the callers use.
    Courier_New_Negrito
    Consolas_Negrito
    FontSystem
    FonteCmd
End Enum
End Namespace

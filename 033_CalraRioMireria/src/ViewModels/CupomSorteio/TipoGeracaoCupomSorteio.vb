' Two generation modes: MULTIPLOS_DE is zero and A_PARTIR_DE is one.
Namespace ViewModels.CupomSorteio
Public Enum TipoGeracaoCupomSorteio
    MULTIPLOS_DE
    A_PARTIR_DE
End Enum
End Namespace

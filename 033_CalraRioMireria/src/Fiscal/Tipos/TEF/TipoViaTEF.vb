' The values are explicit, 1 and 2, so a default-initialized 0 matches neither member.
Namespace Fiscal.Tipos.TEF
Public Enum TipoViaTEF

    Completa = 2

    Diferenciada = 1

End Enum
End Namespace

' The report kind shared by the printing and closing calls; Gerencial is zero and is the default
' where one is given.
Namespace Fiscal.Tipos
Public Enum TipoRelatorio

    Gerencial

    Vinculado

    Conferencia

End Enum
End Namespace

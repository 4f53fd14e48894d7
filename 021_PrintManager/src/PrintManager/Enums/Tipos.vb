' Lists the supported printer models and the two printing routes, spooler or DLL.
Namespace PrintManager.Enums
Public Class Tipos


    Enum Modelos
        BEMATECH
        DARUMA
    End Enum

    Enum TipoImpressao
        SPOOLER = 0
        DLL = 1
    End Enum

End Class
End Namespace

' Enumerates two concentrator kinds, with explicit values 0 and 1.
Namespace Fiscal.Posto.Modelos
Public Enum Concentradores

    VWTECH = 0

    COMPANYTEC = 1

End Enum
End Namespace

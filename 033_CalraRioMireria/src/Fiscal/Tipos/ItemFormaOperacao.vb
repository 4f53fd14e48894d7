' Tells EfetuarDescontoAcrescimoItem whether valor is a Valor or a Percentual.
Namespace Fiscal.Tipos
Public Enum ItemFormaOperacao

    Valor

    Percentual

End Enum
End Namespace

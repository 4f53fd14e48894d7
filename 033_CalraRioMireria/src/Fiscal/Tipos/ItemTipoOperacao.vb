' Chooses Desconto (zero) or Acrescimo for EfetuarDescontoAcrescimoItem.
Namespace Fiscal.Tipos
Public Enum ItemTipoOperacao

    Desconto

    Acrescimo

End Enum
End Namespace

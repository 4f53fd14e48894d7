''' <summary>
''' What kind of order frmBarDelivery takes (its constructor's first argument). The phone-order
''' screen is the only one written: frmPrincipal's F7 opens it as Delivery.
''' </summary>
Public Enum TipoFormularioLancamento
    Delivery
End Enum

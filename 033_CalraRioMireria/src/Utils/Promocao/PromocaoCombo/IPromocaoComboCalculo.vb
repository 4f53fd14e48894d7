' Aplicar takes the Pedido ByRef, so it may replace the caller's reference, and it returns a
' Decimal.
Namespace Utils.Promocao.PromocaoCombo
Public Interface IPromocaoComboCalculo

    Function Aplicar(ByRef pedido As Global.Mireria.DataManager.Modelo.Pedido) As Decimal

End Interface
End Namespace

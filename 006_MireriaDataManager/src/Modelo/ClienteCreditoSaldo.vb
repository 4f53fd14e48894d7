' Serializable model that adds a single Decimal Saldo value to ModeloBase.
Namespace Modelo
<Serializable()>
Public Class ClienteCreditoSaldo
    Inherits Modelo.ModeloBase

    Public Sub New()
    End Sub

    Public Property Saldo As Decimal


End Class
End Namespace

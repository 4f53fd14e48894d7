Namespace Modelo
    ''' <summary>
    ''' One fuel dispense read from the pump concentrator (table A_CAIXA_POSTO_ABASTECIMENTOS): nozzle, pump,
    ''' product, volume, amount and the totaliser readings before and after.
    ''' </summary>
    <Serializable>
    Public Class PostoAbastecimento
        Inherits ModeloBase

        Public Property Bico As Integer
        Public Property Bomba As Integer
        Public Property CodigoMercadoria As Integer
        Public Property Combustivel As String
        Public Property Volume As Decimal
        Public Property ValorTotal As Decimal
        Public Property EncerranteInicial As Decimal
        Public Property EncerranteFinal As Decimal
        Public Property HoraAbastecimento As String
    End Class
End Namespace

Namespace Modelo
    ''' <summary>
    ''' The restaurant database's settings row (table mesaconfig): its schema version, whether
    ''' printing runs asynchronously, and the range of valid tab (comanda) numbers.
    ''' </summary>
    <Serializable>
    Public Class MesaConfig
        Inherits ModeloBase

        Public Property VersaoBanco As Integer
        Public Property ImpressaoAsync As Integer
        Public Property IntervaloComandaInicial As Integer
        Public Property IntervaloComandaFinal As Integer
        Public Property pedido_sequencia_ultimo_numero As Integer
    End Class
End Namespace

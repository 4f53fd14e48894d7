Namespace Modelo
    ''' <summary>
    ''' Product as the tables database keeps it for the waiters' devices (table mesamercadoria); the
    ''' columns are those BaseComparer fills from A_CAIXA_MERCADORIAS.
    ''' </summary>
    <Serializable>
    <BaseRestaurante>
    Public Class MesaMercadoria
        Inherits ModeloBase

        Public Property descricao As String
        Public Property grupo As String
        Public Property preco As Decimal
        Public Property preco_promocao As Decimal
        Public Property referencia As String
        Public Property temAcompanhamento As Integer
        Public Property ViaBar As Integer
        Public Property ViaCozinha As Integer
        Public Property naoCobrarTaxaServico As Integer
        Public Property naovender As Integer
        Public Property quantidadeAcompanhamento As Integer
        Public Property IDRestauranteSetor As Long
        Public Property Restaurante_Pizza As Integer
        Public Property Restaurante_TipoCalculo As Integer
    End Class
End Namespace

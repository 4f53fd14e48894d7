Namespace Modelo
    ''' <summary>
    ''' Per-store data of a product (table A_CAIXA_MERCADORIAS_LOJAS).
    ''' </summary>
    <Serializable>
    Public Class MercadoriaLoja
        Inherits ModeloBase

        Public Property MercadoriaCodigo As Integer
        Public Property CodigoBarras As String
        Public Property Estoque As Double
        Public Property BriveVo_Descricao_Mercadoria As String
        Public Property PrecoGrade As Decimal
        Public Property Cores As String
        Public Property Tam As String
        Public Property Loja As String
    End Class
End Namespace

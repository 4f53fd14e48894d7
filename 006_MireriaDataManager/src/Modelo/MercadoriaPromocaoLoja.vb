Namespace Modelo
    ''' <summary>
    ''' Store a promotion applies to (table A_CAIXA_MERCADORIAS_PROMOCAO_LOJAS).
    ''' </summary>
    <Serializable>
    Public Class MercadoriaPromocaoLoja
        Inherits ModeloBase

        Public Property IDPromocao As Integer
        Public Property LojaOrigem As String
    End Class
End Namespace

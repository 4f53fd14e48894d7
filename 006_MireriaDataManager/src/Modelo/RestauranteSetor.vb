Namespace Modelo
    ''' <summary>
    ''' Restaurant printing / kitchen sector (table A_CAIXA_RESTAURANTE_SETORES).
    ''' </summary>
    <Serializable>
    Public Class RestauranteSetor
        Inherits ModeloBase

        Public Property DescricaoSetor As String
        Public Property DescricaoImpressora As String
        Public Property LojaOrigem As String
        Public Property Painel As Boolean
        Public Property kds_painel As String
        Public Property AgruparItens As Boolean
        Public Property ImprimirCodigoBarras As Boolean
    End Class
End Namespace

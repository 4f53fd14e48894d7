Namespace Modelo
    ''' <summary>
    ''' Kind of payment (table A_CAIXA_BRIVEVO_TIPOS_PAGAMENTO): the flags a local FormaPagamento of this Tipo
    ''' gets.
    ''' </summary>
    <Serializable>
    Public Class BriveVoTipoPagamento
        Inherits ModeloBase

        Public Property Tipo As String
        Public Property Descricao As String
        Public Property Avista As Boolean
        Public Property GerarReceber As Boolean
        Public Property PDV_GerarReceber As Boolean
        Public Property Parcelado As Boolean
        Public Property ParcelasLimite As Integer
        Public Property PDV_CadastrarCheque As Boolean
        Public Property PDV_Exibir As Boolean
        Public Property PDV_POS As Boolean
        Public Property PDV_TEF As Boolean
        Public Property PDV_ValeGerar As Boolean
        Public Property PDV_ValeUtilizar As Boolean
        Public Property NFCe_tPag As String
        Public Property PDV_DescricaoPagamento As String
    End Class
End Namespace

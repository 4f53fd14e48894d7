Namespace Modelo
    ''' <summary>
    ''' Payment method offered at the till (table A_CAIXA_FORMAS_PAGAMENTO).
    ''' </summary>
    <Serializable>
    Public Class FormaPagamento
        Inherits ModeloBase

        Public Property Descricao As String
        Public Property PDV_DescricaoPagamento As String
        Public Property PDV_TEF As Boolean
        Public Property NFCe_tPag As String
        Public Property IndicadorPagamento As Integer
        Public Property PDV_POS As Boolean
        Public Property PDV_GerarReceber As Boolean
        Public Property FormaECF As String
        Public Property Ordem As Integer
        Public Property atalho_numero As Integer
        Public Property Avista As Boolean
        Public Property GerarReceber As Boolean
        Public Property Parcelado As Boolean
        Public Property ParcelasLimite As Integer
        Public Property PDV_Exibir As Boolean
        Public Property PDV_CarteiraDigital As Boolean
        Public Property PDV_PreVenda As Boolean
        Public Property PDV_ValeGerar As Boolean
        Public Property PDV_ValeUtilizar As Boolean
        Public Property PDV_CadastrarCheque As Boolean
        Public Property PDV_CodigoTransacaoSitef As String

        Public Function Clone() As Object
            Return MemberwiseClone()
        End Function
    End Class
End Namespace

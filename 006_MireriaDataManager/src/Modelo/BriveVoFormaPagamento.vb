Namespace Modelo
    ''' <summary>
    ''' Payment method as the back-office service lists it (table A_CAIXA_BRIVEVO_FORMAS_PAGAMENTO); the
    ''' local FormaPagamento rows are built from these and the BriveVoTipoPagamento of the same Tipo.
    ''' </summary>
    <Serializable>
    Public Class BriveVoFormaPagamento
        Inherits ModeloBase

        Public Property Nome As String
        Public Property Tipo As String
        Public Property CodigoNFCe As String
        Public Property Padrao As Boolean
        Public Property Ordem As Integer
        Public Property codigo_transacao_sitef As String
        Public Property carteira_digital As Boolean
        Public Property Pdv_Pos As Boolean
        Public Property pre_venda As Boolean
        Public Property atalho_numero As Integer
    End Class
End Namespace

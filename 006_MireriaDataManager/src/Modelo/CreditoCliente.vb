Namespace Modelo
    ''' <summary>
    ''' Customer credit entry (table A_CAIXA_CREDITO_CLIENTE).
    ''' </summary>
    <Serializable>
    Public Class CreditoCliente
        Inherits ModeloBase

        Public Property RazaoSocial As String
        Public Property ResgistroFiscal As String
        Public Property Endereco As String
        Public Property Fone As String
        Public Property Valor As Decimal
        Public Property Lancamento_DataHora As Date
        Public Property CodigoCliente As Integer
        Public Property NomeCliente As String
        Public Property Pedido As Integer
        Public Property Datas As Date
        Public Property Origem As String
        Public Property Lancamento_Usuario As String
        Public Property Baixa_DataHora As Date
        Public Property Baixa_Usuario As String
    End Class
End Namespace

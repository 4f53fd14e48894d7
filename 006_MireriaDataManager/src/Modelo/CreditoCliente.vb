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
    End Class
End Namespace

' Model of credit placed on a card number and later drawn down, with user and time stamps for each
' side, a table-name constant and a computed balance.
Imports Newtonsoft.Json
Imports Mireria.DataManager.Versionamento

Namespace Modelo
	<Serializable>
	Public Class CartaoPresente
		Inherits ModeloBase

		Public Const NOME_TABELA As String = "A_CAIXA_CARTAO_PRESENTE"

#Region "PROPRIEDADES"

		Public Property CodigoMercadoria() As Integer
		Public Property NumeroCartao() As String
		Public Property ValorCreditado() As Decimal
		Public Property DataCredito() As Date
		Public Property Credito_Usuario() As String

		Public Property ValorUtilizado() As Decimal
		Public Property DataUtilizacao() As Date
		Public Property IDPedido() As Integer
		Public Property Baixa_Usuario As String
		Public Property Baixa_DataHora As DateTime

		<IgnorarPropriedade()>
		Public ReadOnly Property Saldo() As Decimal
			Get
				' Example: 50 credited and 20 used gives 30. Nothing clamps the result, so it can
				' go negative.
				Return Me.ValorCreditado - Me.ValorUtilizado
			End Get
		End Property
#End Region

	End Class
End Namespace

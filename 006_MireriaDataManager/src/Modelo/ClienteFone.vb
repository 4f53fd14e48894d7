' Model linking a client code to a contact name, DDD, phone number, Tipo string and QueroBonus
' flag. JsonProperty maps several properties to snake_case keys such as cliente_id. Two comparers
' follow: one matches on ID and the contact fields, the other on ID alone. Both hash every item to
' 0.
Imports Newtonsoft.Json
Imports Mireria.DataManager.Versionamento

Namespace Modelo
	<Serializable>
	Public Class ClienteFone
		Inherits ModeloBase

#Region "CONSTANTES"

		''' <summary>
		''' PRINCIPAL is 0 and CONTATO is 1, set explicitly so the numbers stay fixed if the members
		''' are reordered.
		''' </summary>
		Public Enum TipoTelefone As Integer
			PRINCIPAL = 0
			CONTATO = 1
		End Enum

#End Region

#Region "PROPRIEDADES"

#Region "IMPLEMENTAÇÃO DA CLASSE"

		Private _CodigoCliente As Integer
		Private _Nome As String
		Private _DDD As String
		Private _Fone As String
		Private _Tipo As String
		Private _QueroBonus As Boolean
		Private _mIdContato As Integer

#End Region


		<JsonProperty("cliente_id")>
		Public Property CodigoCliente() As Integer
			Get
				Return _CodigoCliente
			End Get
			Set(ByVal value As Integer)
				_CodigoCliente = value
			End Set
		End Property

		<JsonProperty("contato_nome")>
		Public Property Nome() As String
			Get
				Return _Nome
			End Get
			Set(ByVal value As String)
				_Nome = value
			End Set
		End Property

		<JsonProperty("contato_ddd")>
		Public Property DDD() As String
			Get
				Return _DDD
			End Get
			Set(ByVal value As String)
				_DDD = value
			End Set
		End Property

		<JsonProperty("contato_telefone")>
		Public Property Fone() As String
			Get
				Return _Fone
			End Get
			Set(ByVal value As String)
				_Fone = value
			End Set
		End Property

		Public Property Tipo() As String
			Get
				Return _Tipo
			End Get
			Set(ByVal value As String)
				_Tipo = value
			End Set
		End Property


		''' <summary>
		''' This property has no JsonProperty, so Newtonsoft uses the name QueroBonus as its key.
		''' Tipo works the same way.
		''' </summary>
		<VersaoBancoDados(VersaoBanco.v62)>
		Public Property QueroBonus() As Boolean
			Get
				Return _QueroBonus
			End Get
			Set(ByVal value As Boolean)
				_QueroBonus = value
			End Set
		End Property


		''' <summary>
		''' This value is read and written as contato_id in JSON. Neither comparer looks at it.
		''' </summary>
		<JsonProperty("contato_id")>
		<IgnorarPropriedade()>
		<IgnorarNoRemoto()>
		Public Property mIdContato() As Integer
			Get
				Return _mIdContato
			End Get
			Set(ByVal value As Integer)
				_mIdContato = value
			End Set
		End Property

#End Region

	End Class

	Public Class ClienteFoneComparer
		Implements IEqualityComparer(Of ClienteFone)

		Public Function Equals(ByVal x As ClienteFone, ByVal y As ClienteFone) As Boolean Implements IEqualityComparer(Of ClienteFone).Equals

			' Beyond x.Equals(y), ID, CodigoCliente, DDD, Fone, Nome and Tipo must all match.
			' QueroBonus is not compared, so rows that differ only there count as equal. String =
			' also treats Nothing and "" as equal.
			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID AndAlso
					x.CodigoCliente = y.CodigoCliente AndAlso
					x.DDD = y.DDD AndAlso
					x.Fone = y.Fone AndAlso
					x.Nome = y.Nome AndAlso
					x.Tipo = y.Tipo Then
				Return True
			Else
				Return False
			End If

		End Function

		Public Function GetHashCode(ByVal obj As ClienteFone) As Integer Implements IEqualityComparer(Of ClienteFone).GetHashCode
			Return 0
		End Function

	End Class

	Public Class ClienteFoneCodigoComparer
		Implements IEqualityComparer(Of ClienteFone)

		Public Function Equals(ByVal x As ClienteFone, ByVal y As ClienteFone) As Boolean Implements IEqualityComparer(Of ClienteFone).Equals

			' ID alone decides, so two entries with the same ID but different numbers count as
			' equal.
			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID Then
				Return True
			Else
				Return False
			End If

		End Function

		Public Function GetHashCode(ByVal obj As ClienteFone) As Integer Implements IEqualityComparer(Of ClienteFone).GetHashCode
			' A constant hash stays consistent with this ID-only rule, and hash-based collections
			' then test each pair through Equals.
			Return 0
		End Function

	End Class
End Namespace

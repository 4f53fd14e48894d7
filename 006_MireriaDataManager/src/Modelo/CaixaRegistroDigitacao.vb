' Model of one entry tied to a Registro number, with a date, a payment text, a Double
' ValorInformado, a store and two flags. Clone produces a detached copy through JSON.
' CaixaRegistroDigitacaoComparer tries x.Equals(y) and then matches entries on ID, Datas,
' Pagamento and ValorInformado.
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Versionamento

Imports Newtonsoft.Json

Namespace Modelo
	Public Class CaixaRegistroDigitacao
		Inherits ModeloBase
		Implements ICloneable

#Region " IMPLEMENTAÇÃO DA CLASSE "
		Private _Registro As Long
		Private _Datas As Date
		Private _Pagamento As String
		Private _ValorInformado As Double
		Private _LojaOrigem As String
		Private _CacheEnviado As Boolean
		Private _BrivevoPagamentoId As Integer
#End Region

#Region "PROPRIEDADES"
		Public Property Registro() As Long
			Get
				Return _Registro
			End Get
			Set(value As Long)
				_Registro = value
			End Set
		End Property

		Public Property Datas() As Date
			Get
				Return _Datas
			End Get
			Set(value As Date)
				_Datas = value
			End Set
		End Property

		Public Property Pagamento() As String
			Get
				Return _Pagamento
			End Get
			Set(value As String)
				_Pagamento = value
			End Set
		End Property

		Public Property ValorInformado() As Double
			Get
				Return _ValorInformado
			End Get
			Set(value As Double)
				_ValorInformado = value
			End Set
		End Property

		Public Property LojaOrigem() As String
			Get
				Return _LojaOrigem
			End Get
			Set(value As String)
				_LojaOrigem = value
			End Set
		End Property

		Public Property CacheEnviado() As Boolean
			Get
				Return _CacheEnviado
			End Get
			Set(value As Boolean)
				_CacheEnviado = value
			End Set
		End Property

		<IgnorarNoRemoto()>
		Public Property BrivevoPagamentoId() As Integer
			Get
				Return _BrivevoPagamentoId
			End Get
			Set(ByVal value As Integer)
				_BrivevoPagamentoId = value
			End Set
		End Property

#End Region

#Region "IMPLEMENTAÇÃO DE INTERFACES"

		''' <summary>
		''' Clonar o objeto na memória
		''' </summary>
		Public Function Clone() As Object Implements ICloneable.Clone
			' The round trip through JSON text makes the copy a separate object with no shared
			' references. Every field declared here is a value type or a String.
			Return JsonConvert.DeserializeObject(Of CaixaRegistroDigitacao)(JsonConvert.SerializeObject(Me))
		End Function

#End Region

	End Class

	Public Class CaixaRegistroDigitacaoComparer
		Implements IEqualityComparer(Of CaixaRegistroDigitacao)

		Public Function Equals(ByVal x As CaixaRegistroDigitacao, ByVal y As CaixaRegistroDigitacao) As Boolean Implements IEqualityComparer(Of CaixaRegistroDigitacao).Equals

			' x must not be Nothing. ValorInformado uses exact Double equality: 0.1 + 0.2 yields
			' 0.30000000000000004, which is not equal to 0.3. Registro, LojaOrigem, CacheEnviado
			' and BrivevoPagamentoId are not compared.
			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID AndAlso
					x.Datas = y.Datas AndAlso
					x.Pagamento = y.Pagamento AndAlso
					x.ValorInformado = y.ValorInformado Then
				' This is reached only when all four fields match. Equal IDs with a different
				' Pagamento fall through to False.
				Return True
			Else
				Return False
			End If

		End Function

		''' <summary>
		''' Returning 0 for every entry keeps HashSet and Distinct consistent with Equals, at the
		''' cost of comparing each pair in turn.
		''' </summary>
		Public Function GetHashCode(ByVal obj As CaixaRegistroDigitacao) As Integer Implements IEqualityComparer(Of CaixaRegistroDigitacao).GetHashCode
			Return 0
		End Function

	End Class
End Namespace

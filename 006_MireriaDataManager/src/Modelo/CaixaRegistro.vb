' Model with the dates Datas, DataAbertura and DataFechamento, a Fechado flag, an operator,
' opening and closing users, and a nested Digitacao list of CaixaRegistroDigitacao items. Several
' properties carry the marker attributes IgnorarNaAtualizacao, VersaoBancoDados, IgnorarNoRemoto
' and IgnorarPropriedade. Clone builds a detached copy through JSON. CaixaRegistroComparer judges
' two records equal on ID and a subset of their dates, flag, store and operator.
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Versionamento

Imports Newtonsoft.Json

Namespace Modelo
	Public Class CaixaRegistro
		Inherits ModeloBase
		Implements ICloneable

		''' <summary>
		''' Explicit parameterless constructor that Clone's JSON deserializer calls to create the
		''' copy before it fills the properties.
		''' </summary>
		Public Sub New()
		End Sub

#Region " IMPLEMENTAÇÃO DA CLASSE"
		Private _Datas As Date
		Private _Fechado As Boolean
		Private _DataAbertura As Date
		''' <summary>
		''' Date fields start at Date.MinValue (1/1/0001), so DataFechamento holds that value until
		''' it is assigned.
		''' </summary>
		Private _DataFechamento As Date
		Private _LojaOrigem As String
		Private _Operador As Long
		Private _Turno As String
		Private _CacheEnviado As Boolean
		Private _UsuarioFechamento As String
		Private _IntegracaoId As Integer
		Private _UsuarioAbertura As String
		''' <summary>
		''' This is Nothing until assigned, because the constructor does not create the list.
		''' </summary>
		Private _Digitacao As List(Of CaixaRegistroDigitacao)

		Private _EnvioPendente As Boolean
#End Region

#Region "PROPRIEDADES"
		<IgnorarNaAtualizacao()>
		Public Property Datas() As Date
			Get
				Return _Datas
			End Get
			Set(value As Date)
				_Datas = value
			End Set
		End Property

		Public Property Fechado() As Boolean
			Get
				Return _Fechado
			End Get
			Set(value As Boolean)
				_Fechado = value
			End Set
		End Property

		Public Property DataAbertura() As Date
			Get
				Return _DataAbertura
			End Get
			Set(value As Date)
				_DataAbertura = value
			End Set
		End Property

		Public Property DataFechamento() As Date
			Get
				Return _DataFechamento
			End Get
			Set(value As Date)
				_DataFechamento = value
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

		<IgnorarNaAtualizacao()>
		Public Property Operador() As Long
			Get
				Return _Operador
			End Get
			Set(value As Long)
				_Operador = value
			End Set
		End Property

		<IgnorarNaAtualizacao()>
		Public Property Turno() As String
			Get
				Return _Turno
			End Get
			Set(value As String)
				_Turno = value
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

		Public Property UsuarioFechamento() As String
			Get
				Return _UsuarioFechamento
			End Get
			Set(value As String)
				_UsuarioFechamento = value
			End Set
		End Property

		<VersaoBancoDados(VersaoBanco.v63)>
		<IgnorarNoRemoto()>
		Public Property IntegracaoId() As Integer
			Get
				Return _IntegracaoId
			End Get
			Set(ByVal value As Integer)
				_IntegracaoId = value
			End Set
		End Property

		Public Property UsuarioAbertura() As String
			Get
				Return _UsuarioAbertura
			End Get
			Set(value As String)
				_UsuarioAbertura = value
			End Set
		End Property

		<IgnorarPropriedade()>
		Public Property Digitacao() As List(Of CaixaRegistroDigitacao)
			Get
				Return _Digitacao
			End Get
			Set(value As List(Of CaixaRegistroDigitacao))
				_Digitacao = value
			End Set
		End Property

		<VersaoBancoDados(VersaoBanco.v83)>
		<IgnorarNoRemoto()>
		Public Property EnvioPendente As Boolean
			Get
				Return _EnvioPendente
			End Get
			Set(value As Boolean)
				_EnvioPendente = value
			End Set
		End Property
#End Region

#Region "IMPLEMENTAÇÃO DE INTERFACES"

		''' <summary>
		''' Clonar o objeto na memória
		''' </summary>
		Public Function Clone() As Object Implements ICloneable.Clone
			' The JSON round trip means the copy, including any Digitacao list written to the
			' text, shares no object references with the original.
			Return JsonConvert.DeserializeObject(Of CaixaRegistro)(JsonConvert.SerializeObject(Me))
		End Function

#End Region

	End Class

	Public Class CaixaRegistroComparer
		Implements IEqualityComparer(Of CaixaRegistro)

		Public Function Equals(ByVal x As CaixaRegistro, ByVal y As CaixaRegistro) As Boolean Implements IEqualityComparer(Of CaixaRegistro).Equals

			' x.Equals(y) is tried first, so x must not be Nothing. Otherwise seven fields must
			' match, with dates equal to the tick (10:00:00 and 10:00:01 differ). Turno, both
			' users, CacheEnviado, IntegracaoId, EnvioPendente and Digitacao are not compared, so
			' records that differ only in those count as equal.
			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID AndAlso
					x.DataAbertura = y.DataAbertura AndAlso
					x.DataFechamento = y.DataFechamento AndAlso
					x.Datas = y.Datas AndAlso
					x.Fechado = y.Fechado AndAlso
					x.LojaOrigem = y.LojaOrigem AndAlso
					x.Operador = y.Operador Then
				Return True
			Else
				Return False
			End If

		End Function

		''' <summary>
		''' A constant 0 keeps the hash consistent with an Equals that skips some fields. Hash-based
		''' collections then compare every pair through Equals.
		''' </summary>
		Public Function GetHashCode(ByVal obj As CaixaRegistro) As Integer Implements IEqualityComparer(Of CaixaRegistro).GetHashCode
			Return 0
		End Function

	End Class
End Namespace

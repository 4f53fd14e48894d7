' Model with a text value and a Decimal TaxaEntrega, plus the equality rules that compare
' instances. The text lives in one field, _Bairro, which is reached through two properties, tl and
' Bairro. Campos maps both property names to their column text. Clone copies through JSON. Three
' comparers decide equality, either by ID, text and fee or by ID alone.
Imports Mireria.DataManager.Modelo

Imports Newtonsoft.Json

Namespace Modelo
	Public Class Bairro
		Inherits ModeloBase
		Implements ICloneable

#Region " IMPLEMENTAÇÃO DA CLASSE "
		Private _Bairro As String
		Private _TaxaEntrega As Decimal

#End Region

#Region "PROPRIEDADES"
		Public Property tl() As String
			Get
				Return _Bairro
			End Get
			Set(value As String)
				_Bairro = value
			End Set
		End Property

		Public Property TaxaEntrega() As Decimal
			Get
				Return _TaxaEntrega
			End Get
			Set(value As Decimal)
				_TaxaEntrega = value
			End Set
		End Property

		''' <summary>
		''' Other name of tl (no column of its own); Campos names the columns for SQL text.
		''' </summary>
		<IgnorarPropriedade>
		Public Property Bairro() As String
			Get
				Return tl
			End Get
			Set(ByVal value As String)
				tl = value
			End Set
		End Property

		Public Class Campos
			Public Const Bairro As String = "tl"
			Public Const TaxaEntrega As String = "TaxaEntrega"
		End Class

#End Region

#Region "IMPLEMENTAÇÃO DE INTERFACES"

		''' <summary>
		''' Clonar o objeto na memória
		''' </summary>
		Public Function Clone() As Object Implements ICloneable.Clone
			' The JSON round trip yields a copy that shares no references with the original. tl
			' and Bairro are both written and both read back into _Bairro with the same value.
			Return JsonConvert.DeserializeObject(Of Bairro)(JsonConvert.SerializeObject(Me))
		End Function

		Public Class BairrorComparer
			Implements IEqualityComparer(Of Bairro)

			Public Function Equals(ByVal x As Bairro, ByVal y As Bairro) As Boolean Implements IEqualityComparer(Of Bairro).Equals

				' This nested comparer follows the same rule as the top-level BairroComparer:
				' x.Equals(y) first, then ID, tl and TaxaEntrega. x must not be Nothing.
				If x.Equals(y) Then
					Return True
				ElseIf x.ID = y.ID AndAlso
						x.tl = y.tl AndAlso
						x.TaxaEntrega = y.TaxaEntrega Then
					Return True
				Else
					Return False
				End If

			End Function

			Public Function GetHashCode(ByVal obj As Bairro) As Integer Implements IEqualityComparer(Of Bairro).GetHashCode
				Return 0
			End Function

		End Class

#End Region

	End Class

	Public Class BairroComparer
		Implements IEqualityComparer(Of Bairro)

		Public Function Equals(ByVal x As Bairro, ByVal y As Bairro) As Boolean Implements IEqualityComparer(Of Bairro).Equals

			' Decimal equality ignores scale, so a fee of 5.0 matches 5.00. String = treats
			' Nothing and an empty tl as equal.
			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID AndAlso
					x.tl = y.tl AndAlso
					x.TaxaEntrega = y.TaxaEntrega Then
				Return True
			Else
				Return False
			End If

		End Function

		''' <summary>
		''' Every Bairro hashes to 0, which stays consistent with either Equals rule and leaves
		''' hash-based lookups to compare item by item.
		''' </summary>
		Public Function GetHashCode(ByVal obj As Bairro) As Integer Implements IEqualityComparer(Of Bairro).GetHashCode
			Return 0
		End Function

	End Class

	Public Class BairroCodigoComparer
		Implements IEqualityComparer(Of Bairro)

		Public Function Equals(ByVal x As Bairro, ByVal y As Bairro) As Boolean Implements IEqualityComparer(Of Bairro).Equals

			' Only ID decides beyond x.Equals(y). Two rows with the same ID but different text or
			' fees count as equal.
			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID Then
				Return True
			Else
				Return False
			End If

		End Function

		Public Function GetHashCode(ByVal obj As Bairro) As Integer Implements IEqualityComparer(Of Bairro).GetHashCode
			Return 0
		End Function

	End Class


End Namespace

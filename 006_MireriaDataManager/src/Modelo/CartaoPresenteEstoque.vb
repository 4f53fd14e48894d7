' Model pairing a product code and a card number with a Decimal card value and a Long quantity.
' Clone copies it member by member.
Imports Newtonsoft.Json

Namespace Modelo
	<Serializable>
	Public Class CartaoPresenteEstoque
		Inherits ModeloBase
		Implements ICloneable

#Region "PROPRIEDADES"

		Public Property CodigoMercadoria() As Integer
			Get
				Return Me._CodigoMercadoria
			End Get
			Set(ByVal value As Integer)
				Me._CodigoMercadoria = value
			End Set
		End Property
		Private _CodigoMercadoria As Integer

		Public Property NumeroCartao() As String
			Get
				Return Me._NumeroCartao
			End Get
			Set(ByVal value As String)
				Me._NumeroCartao = value
			End Set
		End Property
		Private _NumeroCartao As String

		Public Property ValorCartao() As Decimal
			Get
				Return Me._ValorCartao
			End Get
			Set(ByVal value As Decimal)
				Me._ValorCartao = value
			End Set
		End Property
		Private _ValorCartao As Decimal

		Public Property Quantidade() As Long
			Get
				Return Me._Quantidade
			End Get
			Set(ByVal value As Long)
				Me._Quantidade = value
			End Set
		End Property
		Private _Quantidade As Long


#End Region

		Public Function Clone() As Object Implements ICloneable.Clone
			' MemberwiseClone is shallow, but the fields declared here are value types or
			' immutable strings. Changing those properties on the copy leaves the original's
			' values unchanged.
			Return Me.MemberwiseClone()
		End Function


	End Class
End Namespace

' Two equality rules for Auditoria objects. AuditoriaComparer accepts a pair when x.Equals(y)
' holds or when ID, Acao, Datas, Horas and Usuario all match. AuditoriaCodigoComparer accepts a
' pair when x.Equals(y) holds or the IDs alone match. Both throw if x is Nothing.
Namespace Modelo
	Public Class AuditoriaComparer
		Implements IEqualityComparer(Of Auditoria)

		Public Function Equals(ByVal x As Auditoria, ByVal y As Auditoria) As Boolean Implements IEqualityComparer(Of Auditoria).Equals

			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID AndAlso
					x.Acao = y.Acao AndAlso
					x.Datas = y.Datas AndAlso
					x.Horas = y.Horas AndAlso
					x.Usuario = y.Usuario Then
				Return True
			Else
				Return False
			End If

		End Function

		Public Function GetHashCode(ByVal obj As Auditoria) As Integer Implements IEqualityComparer(Of Auditoria).GetHashCode
			' A constant hash puts every item in one bucket, so Distinct or HashSet settle matches
			' by Equals alone.
			Return 0
		End Function

	End Class

	Public Class AuditoriaCodigoComparer
		Implements IEqualityComparer(Of Auditoria)

		Public Function Equals(ByVal x As Auditoria, ByVal y As Auditoria) As Boolean Implements IEqualityComparer(Of Auditoria).Equals

			If x.Equals(y) Then
				Return True
			ElseIf x.ID = y.ID Then
				Return True
			Else
				Return False
			End If

		End Function

		Public Function GetHashCode(ByVal obj As Auditoria) As Integer Implements IEqualityComparer(Of Auditoria).GetHashCode
			Return 0
		End Function

	End Class
End Namespace

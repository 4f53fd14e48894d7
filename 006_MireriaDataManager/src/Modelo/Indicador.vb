' Holds a named record with a commission percentage, built on ModeloBase, plus two nested
' comparers for hashed collections or Distinct. Both try the record's own Equals first; one then
' matches on ID alone, the other on ID, Nome and PercentualComissao together.
Imports System.Collections.Generic

Namespace Modelo

    <Serializable>
    Public Class Indicador
        Inherits ModeloBase

        Public Property Nome As String
        Public Property PercentualComissao As Decimal


        ''' <summary>
        ''' Matches on ID regardless of other fields: ID 5 named "A" at 10 and ID 5 named "B" at 12
        ''' count as equal here.
        ''' </summary>
        Public Class IndicadorCodigoComparer
            Implements IEqualityComparer(Of Indicador)
            Public Overloads Function Equals(x As Indicador, y As Indicador) As Boolean Implements IEqualityComparer(Of Indicador).Equals
                ' x must not be Nothing.
                If x.Equals(y) Then
                    Return True
                ElseIf (x.ID = y.ID) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' A constant hash keeps equal records in one bucket whatever Equals compares, so
            ''' lookups rest on Equals alone.
            ''' </summary>
            Public Overloads Function GetHashCode(obj As Indicador) As Integer Implements IEqualityComparer(Of Indicador).GetHashCode
                Return 0
            End Function
        End Class

        ''' <summary>
        ''' Stricter match: after Equals fails, all three fields must agree, so the pair above
        ''' differs here.
        ''' </summary>
        Public Class IndicadorComparer
            Implements IEqualityComparer(Of Indicador)
            Public Overloads Function Equals(x As Indicador, y As Indicador) As Boolean Implements IEqualityComparer(Of Indicador).Equals
                ' A Nothing x throws here; a Nothing y that Equals rejects fails when y.ID is
                ' read.
                If x.Equals(y) Then
                    Return True
                ElseIf (x.ID = y.ID) AndAlso (x.Nome = y.Nome) AndAlso (x.PercentualComissao = y.PercentualComissao) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Constant for the same reason, so differing Nome or PercentualComissao never
            ''' separates records before Equals runs.
            ''' </summary>
            Public Overloads Function GetHashCode(obj As Indicador) As Integer Implements IEqualityComparer(Of Indicador).GetHashCode
                Return 0
            End Function
        End Class

    End Class
End Namespace

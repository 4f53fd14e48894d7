' Holds one audit record as text fields plus an Enviado flag, and supplies equality comparers for
' any code that accepts an IEqualityComparer(Of AlrarelAudits). Two of the comparers treat records
' as equal when the base Equals agrees or when ID and every audited text field match: the one at
' namespace level and the copy nested inside AlrarelAudits. AlrarelAuditsCodigoComparer needs only
' ID to match. All three return a hash of 0, so every record falls in one hash bucket and Equals1
' alone decides matches, comparing each new record against each stored one.
Imports System.Collections.Generic

Namespace Modelo
Public Class AlrarelAudits
    Inherits ModeloBase
    Implements ICloneable

    Public Sub New()
    End Sub

    Public Property company_identification As String

    Public Property screen As String

    Public Property shift As String

    Public Property operation_date As String

    Public Property source_application As String

    Public Property target_application As String

    Public Property origin_launch As String

    Public Property origin_launch_id As String

    Public Property user_id As String

    Public Property user_name As String

    Public Property user_authorization_id As String

    Public Property user_authorization_name As String

    <MemoPropriedade()>
    Public Property action_description As String

    <MemoPropriedade()>
    Public Property justification As String

    <MemoPropriedade()>
    Public Property additional As String

    Public Property control_id As String

    Public Property created_at As String

    ''' <summary>
    ''' Enviado is the only property here that neither full-field comparer checks, so two records
    ''' that differ only in this flag compare equal.
    ''' </summary>
    Public Property Enviado As Boolean

    ''' <summary>
    ''' MemberwiseClone makes a shallow copy; the properties declared here are Strings and a
    ''' Boolean, so the copy shares only immutable string instances with the source.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function

    ''' <summary>
    ''' Nested copy of the namespace-level AlrarelAuditsComparer, with the same rules.
    ''' </summary>
    Public Class AlrarelAuditsComparer
        Implements IEqualityComparer(Of AlrarelAudits)


#Region "IEqualityComparer(Of AlrarelAudits) Members"

        Public Function Equals1(ByVal x As AlrarelAudits, ByVal y As AlrarelAudits) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of AlrarelAudits).Equals

            If x.Equals(y) Then

                Return True

            ElseIf _
            x.ID = y.ID AndAlso
            x.company_identification = y.company_identification AndAlso
            x.screen = y.screen AndAlso x.shift = y.shift AndAlso
            x.operation_date = y.operation_date AndAlso
            x.source_application = y.source_application AndAlso
            x.target_application = y.target_application AndAlso
            x.origin_launch = y.origin_launch AndAlso
            x.origin_launch_id = y.origin_launch_id AndAlso
            x.user_id = y.user_id AndAlso
            x.user_name = y.user_name AndAlso
            x.user_authorization_id = y.user_authorization_id AndAlso
            x.user_authorization_name = y.user_authorization_name AndAlso
            x.action_description = y.action_description AndAlso
            x.justification = y.justification AndAlso
            x.additional = y.additional AndAlso
            x.control_id = y.control_id AndAlso
            x.created_at = y.created_at

                Return True

            Else

                Return False

            End If

        End Function

        Public Function GetHashCode1(ByVal obj As AlrarelAudits) As Integer Implements System.Collections.Generic.IEqualityComparer(Of AlrarelAudits).GetHashCode
            Return 0
        End Function

#End Region

    End Class

End Class

Public Class AlrarelAuditsComparer
    Implements IEqualityComparer(Of AlrarelAudits)


#Region "IEqualityComparer(Of AlrarelAudits) Members"

    Public Function Equals1(ByVal x As AlrarelAudits, ByVal y As AlrarelAudits) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of AlrarelAudits).Equals

        ' x must not be Nothing, because x.Equals(y) is called before any field check; the field
        ' checks use VB's string = operator, under which a Nothing string and an empty string
        ' count as equal.
        If x.Equals(y) Then

            Return True

        ElseIf _
        x.ID = y.ID AndAlso
        x.company_identification = y.company_identification AndAlso
        x.screen = y.screen AndAlso x.shift = y.shift AndAlso
        x.operation_date = y.operation_date AndAlso
        x.source_application = y.source_application AndAlso
        x.target_application = y.target_application AndAlso
        x.origin_launch = y.origin_launch AndAlso
        x.origin_launch_id = y.origin_launch_id AndAlso
        x.user_id = y.user_id AndAlso
        x.user_name = y.user_name AndAlso
        x.user_authorization_id = y.user_authorization_id AndAlso
        x.user_authorization_name = y.user_authorization_name AndAlso
        x.action_description = y.action_description AndAlso
        x.justification = y.justification AndAlso
        x.additional = y.additional AndAlso
        x.control_id = y.control_id AndAlso
        x.created_at = y.created_at

            ' Reached only when every listed field matches; for example, two records alike in all
            ' fields except that justification is Nothing in one and "" in the other still land
            ' here.
            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' A constant hash stays consistent with Equals1 for any pair of records, since equal records
    ''' always share it.
    ''' </summary>
    Public Function GetHashCode1(ByVal obj As AlrarelAudits) As Integer Implements System.Collections.Generic.IEqualityComparer(Of AlrarelAudits).GetHashCode
        Return 0
    End Function

#End Region

End Class

Public Class AlrarelAuditsCodigoComparer
    Implements IEqualityComparer(Of AlrarelAudits)

#Region "IEqualityComparer(Of AlrarelAudits) Members"

    Public Function Equals1(ByVal x As AlrarelAudits, ByVal y As AlrarelAudits) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of AlrarelAudits).Equals
        If x.Equals(y) Then
            Return True
        ElseIf x.ID = y.ID Then
            ' Matching on ID alone means two records with the same ID but different text fields
            ' count as duplicates, so Distinct with this comparer keeps only the first one it
            ' meets.
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetHashCode1(ByVal obj As AlrarelAudits) As Integer Implements System.Collections.Generic.IEqualityComparer(Of AlrarelAudits).GetHashCode
        Return 0
    End Function

#End Region

End Class
End Namespace

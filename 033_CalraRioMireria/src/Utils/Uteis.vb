Namespace Global.Dep
    ''' <summary>Small helpers the screens import as Dep.Uteis.</summary>
    Public Module Uteis

        ''' <summary>padrao when valor is Nothing, DBNull or empty text; else valor.</summary>
        Public Function nz(valor As Object, Optional padrao As Object = "") As Object
            If valor Is Nothing OrElse IsDBNull(valor) OrElse (TypeOf valor Is String AndAlso CStr(valor) = "") Then Return padrao
            Return valor
        End Function

        ''' <summary>A text and value pair for a list or combo (DisplayMember "Description", ValueMember "Value").</summary>
        Public Class dl(Of T1, T2)
            Public Property Description As T1
            Public Property Value As T2

            Public Sub New(descricao As T1, valor As T2)
                Description = descricao
                Value = valor
            End Sub

            Public Overrides Function ToString() As String
                Return CStr(CObj(Description))
            End Function
        End Class

    End Module
End Namespace

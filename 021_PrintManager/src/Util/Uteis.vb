Namespace Global.Dep
    ''' <summary>
    ''' Helpers the layouts call as Dep.Uteis.
    ''' </summary>
    Public Class Uteis
        ''' <summary>
        ''' Value, or ValueIfNull when Value is Nothing, DBNull or an empty string.
        ''' </summary>
        Public Shared Function nz(ByVal Value As Object, Optional ByVal ValueIfNull As Object = "") As Object
            If Value Is Nothing OrElse IsDBNull(Value) OrElse (TypeOf Value Is String AndAlso CStr(Value) = "") Then Return ValueIfNull
            Return Value
        End Function
    End Class
End Namespace

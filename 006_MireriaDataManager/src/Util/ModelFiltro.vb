' Holds rows of string arrays as a plain list with no added behaviour.
Namespace Util
    Public Class ModelFiltro
        Inherits List(Of String())

        Public Overrides Function ToString() As String
            Return MyBase.ToString()
        End Function
    End Class
End Namespace

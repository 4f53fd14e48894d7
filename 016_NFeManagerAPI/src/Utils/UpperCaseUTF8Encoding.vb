Imports System.Text

Namespace Utils
    ''' <summary>
    ''' UTF-8 without byte order mark whose name is written upper case, so XmlWriter declares encoding="UTF-8".
    ''' </summary>
    Public Class UpperCaseUTF8Encoding
        Inherits UTF8Encoding

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Overrides ReadOnly Property WebName As String
            Get
                Return MyBase.WebName.ToUpper()
            End Get
        End Property
    End Class
End Namespace

''' <summary>
''' Pairs a text value with an integer code; the constructor sets both, and either can be changed
''' later.
''' </summary>
Friend Class ComboDataSource
    Public Sub New(valor As String, codigo As Integer)
        Me.Valor = valor
        Me.Codigo = codigo
    End Sub

    Public Property Codigo As Integer

    Public Property Valor As String
End Class

''' <summary>
''' Pairs a TabPage with a Control; the constructor sets both, and either can be replaced later.
''' </summary>
Friend Class TabPageInfo
    Public Sub New(tabPage As TabPage, parent As Control)

        Me.TabPage = tabPage
        Me.Parent = parent

    End Sub

    Public Property TabPage As TabPage

    Public Property Parent As Control
End Class

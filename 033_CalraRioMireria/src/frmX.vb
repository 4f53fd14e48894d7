''' <summary>
''' Form that shows, in its rich text box on load, the text passed to its constructor.
''' </summary>
Public Class frmX

    Sub New()
        InitializeComponent()
    End Sub

    Sub New(ByVal texto As String)
        Me.New()
        mTexto = texto
    End Sub

#Region " Atributos "

    Dim mTexto As String

#End Region

    Private Sub frmX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rtbX.Text = mTexto
    End Sub

End Class

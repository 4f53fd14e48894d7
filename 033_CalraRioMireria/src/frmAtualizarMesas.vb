''' <summary>
''' A borderless overlay that refreshes the tables of the frmBar that opened it. The caller-taking
''' constructor takes the background image's pixel at (2,2) as the transparency key, making that
''' colour see-through.
''' </summary>
Public Class frmAtualizarMesas
    Private mCaller As frmBar

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
        InitializeComponent()
    End Sub

    Public Sub New(ByRef caller As frmBar)
        Me.New()

        Me.mCaller = caller

        Dim img As Bitmap = DirectCast(Me.BackgroundImage, Bitmap)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.TransparencyKey = img.GetPixel(2, 2)
    End Sub

    Private Sub AtualizarValorFromCaller()
        Me.mCaller.AtualizarMesas()
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        Me.AtualizarValorFromCaller()
    End Sub
End Class

''' <summary>
''' A text editor driven by an on-screen keyboard: the public constructor loads the text, Load
''' focuses txtTextoEditado, and each key Teclado_L31 reports is replayed through SendKeys into that
''' focused box. Clicking buAccept sets DialogResult to OK, closing the form when shown as a dialog,
''' and the caller then reads TextoEditado.
''' </summary>
Public Class frmTecladoAlfanumerico

    Public ReadOnly Property TextoEditado() As String
        Get
            Return txtTextoEditado.Text
        End Get
    End Property


    Private Sub Teclado_L31_TeclaPressionada(ByVal teclaPressionada As String) Handles Teclado_L31.TeclaPressionada
        SendKeys.Send(teclaPressionada)
    End Sub

    Public Sub New(ByVal strTextoEditar As String)
        Me.New()
        txtTextoEditado.Text = strTextoEditar
    End Sub

    Private Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub buAccept_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles buAccept.MouseClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmTecladoAlfanumerico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.txtTextoEditado.Focus()
    End Sub

End Class

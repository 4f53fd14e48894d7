' Keys reported by Teclado_L2_61 are replayed through SendKeys into txtTextoEditado, which is
' focused on load, except escape, which cancels the form. buAccept confirms with OK, and the
' caller reads the result from TextoEditado.
Option Compare Text

Public Class frmTecladoNumerico

    Public ReadOnly Property TextoEditado() As String
        Get
            Return txtTextoEditado.Text
        End Get
    End Property

    Public Sub New(ByVal strTextoEditar As String, Optional ByVal exibirVirgula As Boolean = True)
        ' Runs InitializeComponent first, so the text box and keyboard exist before they are set.
        MyClass.New()
        txtTextoEditado.Text = strTextoEditar
        ' The optional flag, True by default, is handed straight to the keyboard control.
        Teclado_L2_61.UC_ExibirVirgula = exibirVirgula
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

    Private Sub Teclado_L2_61_TeclaPressionada(ByVal teclaPressionada As String) Handles Teclado_L2_61.TeclaPressionada

        ' Option Compare Text makes this match ignore case.
        If teclaPressionada = "{ESCAPE}" Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        SendKeys.Send(teclaPressionada)
    End Sub

End Class

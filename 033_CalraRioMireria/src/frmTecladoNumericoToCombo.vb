' An edit dialog shows a category, a combo name and a choice beside a text box that an on-screen
' keypad types into. Keypad keys are replayed with SendKeys into the focused text box. ESCAPE and
' ENTER, from the keypad or the keyboard, set DialogResult to Cancel or OK instead, and the caller
' then reads TextoEditado.
Option Compare Text

Public Class frmTecladoNumericoToCombo

    ReadOnly Property TextoEditado() As String
        Get
            Return txtTextoEditado.Text
        End Get
    End Property

    Public Sub New(ByVal strTextoEditar As String, nomeCategoria As String, nomeCombo As String, escolhaCombo As String, Optional exibirVirgula As Boolean = True)
        ' The private constructor runs InitializeComponent, so the labels, text box and keypad
        ' exist before they are filled below.
        MyClass.New()

        lblNomeCategoria.Text = nomeCategoria
        lblNomeCombo.Text = nomeCombo
        lblEscolhaCombo.Text = escolhaCombo

        txtTextoEditado.Text = strTextoEditar
        Teclado_L2_7.UC_ExibirVirgula = exibirVirgula
    End Sub


    Private Sub New()

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

    End Sub

    Private Sub btnBackspace_MouseClick(sender As Object, e As MouseEventArgs) Handles btnBackspace.MouseClick
        SendKeys.Send(btnBackspace.Tag)
    End Sub

    Private Sub frmTecladoAlfanumerico_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Focus starts in the text box so that SendKeys output from the keypad lands there.
        txtTextoEditado.Focus()
    End Sub

    Private Sub Teclado_L2_7_TeclaPressionada(teclaPressionada As String) Handles Teclado_L2_7.TeclaPressionada
        ' Option Compare Text makes these matches ignore case, so "{escape}" also cancels.
        If teclaPressionada = "{ESCAPE}" Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ElseIf teclaPressionada = "{ENTER}" Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            SendKeys.Send(teclaPressionada)
        End If
    End Sub

    Private Sub frmTecladoNumericoToCombo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

End Class

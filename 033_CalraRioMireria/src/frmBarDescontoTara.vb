' Lets the user type a tare value or read it from the fiscal scale with F12, and checks on confirm
' that it is numeric. The caller reads it back through GetTara. With ConverterKilo set, the box
' shows the scale reading times 1000, and GetTara divides by 1000 again.
Imports System.Windows.Forms

Public Class frmBarDescontoTara
    Private mConverterKilo As Boolean
    Public Sub New(Optional ConverterKilo As Boolean = False)
        InitializeComponent()
        mConverterKilo = ConverterKilo
    End Sub
    Private Sub frmBarDescontoTara_KeyUp(sender As Object, e As KeyEventArgs) _
    Handles Me.KeyUp
        If e.KeyCode = Keys.F12 Then
            ' Example: a reading of 0.25 becomes "250" when mConverterKilo is set.
            txtDescontoBalanca.Text = (Fiscal.ECF.GetInstancia().GetPesoBalanca() * IIf(mConverterKilo, 1000, 1)).ToString()
        End If
        If e.KeyValue = 114 Then btnConfimar_Click(sender, e) ' Simula o evento de confirmação do valor
    End Sub
    Private Sub btnConfimar_Click(sender As System.Object, e As System.EventArgs) Handles btnConfimar.Click

        If Not IsNumeric(txtDescontoBalanca.Text) Then
            MessageBox.Show("Informe um valor de tara válido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Setting None keeps the dialog open so the value can be corrected.
            DialogResult = DialogResult.None
            txtDescontoBalanca.Focus()
            Exit Sub
        End If

        DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Public Function GetTara() As Double
        If mConverterKilo Then
            ' The text is converted implicitly to Double, so "250" returns 0.25.
            Return txtDescontoBalanca.Text / 1000
        Else
            Return txtDescontoBalanca.Text
        End If
    End Function
End Class

''' <summary>
''' Dialog that asks for a transaction authorization number, pre-filled with the value the caller
''' passes in, and filters keystrokes through DigitacaoNumerica.NumerosLetras. On save it rejects an
''' empty entry; otherwise it copies the text into NumeroAturizacao and sets DialogResult.OK, which
''' ends a ShowDialog call so the caller can read the property.
''' </summary>
Public Class frmVendasCaixaFechamentoPOS
    Property NumeroAturizacao As String

    ''' <summary>
    ''' Private, so callers must use the constructor that supplies a starting number.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByRef mNumerAutorizacao As String)
        Me.New()
        txtNumeroAutorizacao.Text = mNumerAutorizacao
    End Sub

    Private Sub frmVendasCaixaFechamentoPOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtNumeroAutorizacao.Focus()
    End Sub

    Private Sub txtNumeroAutorizacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroAutorizacao.KeyPress
        e.Handled = DigitacaoNumerica.NumerosLetras(e, True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        If String.IsNullOrEmpty(Me.txtNumeroAutorizacao.Text) Then
            MessageBox.Show(Me,
                            "Informe o número da autorização da transação, ou use o botão de cancelar!",
                            "Aviso", MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            txtNumeroAutorizacao.Focus()
            Exit Sub
        End If

        ' This is the only place the property is set, so any other way of closing leaves it unset.
        Me.NumeroAturizacao = txtNumeroAutorizacao.Text
        Me.DialogResult = DialogResult.OK
    End Sub

End Class

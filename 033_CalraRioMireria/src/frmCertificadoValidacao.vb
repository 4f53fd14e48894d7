Imports System.Windows.Forms

Public Class frmCertificadoValidacao
    ''' <summary>
    ''' The count is shown as given, so 5 becomes "5 dias".
    ''' </summary>
    Public Sub New(ByVal QuantidadeDias As Integer)
        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer instrução de inicialização após a chamada InitializeComponent().
        lblQuantidadeDias.Text = QuantidadeDias.ToString & " dias"
    End Sub


    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Focus goes to OK so Enter closes the warning.
    ''' </summary>
    Private Sub frmCertificadoValidacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnFechar.Focus()
    End Sub
End Class

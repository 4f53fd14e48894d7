Imports Mireria.Configuracao
Imports Newtonsoft.Json
Imports CalraRio.ApiManager.Model

Namespace Visao.CnpjAutorizados
''' <summary>
''' The CPFs/CNPJs authorized to download the NFC-e's XML (autXML), which the emission adds to each
''' note from MireriaConfig.CNPJ_Autorizados (JSON of CnpjAutorizadosDto). Opened by StartDialog.
''' </summary>
Public Class FrmCnpjAutorizados
    Inherits Form

    Public lstAutorizados As New ListBox With {.Location = New Point(12, 60), .Size = New Size(290, 160)}
    Public WithEvents txtDocumento As New TextBox With {.Location = New Point(12, 30), .Width = 209}
    Public WithEvents btnAdicionar As New Button With {.Text = "Adicionar", .Location = New Point(227, 29), .Width = 75}
    Public WithEvents btnRemover As New Button With {.Text = "Remover", .Location = New Point(12, 228), .Width = 75}
    Public WithEvents btnSalvar As New Button With {.Text = "Salvar", .Location = New Point(146, 228), .Width = 75}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(227, 228), .Width = 75}

    Public Shared Sub StartDialog()
        Using frm As New FrmCnpjAutorizados
            frm.ShowDialog()
        End Using
    End Sub

    Public Sub New()
        Text = "CPF/CNPJ Autorizados"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(314, 262)
        Controls.Add(New Label With {.Text = "CPF/CNPJ", .Location = New Point(12, 12), .AutoSize = True})
        Controls.AddRange({txtDocumento, btnAdicionar, lstAutorizados, btnRemover, btnSalvar, btnCancelar})
        CancelButton = btnCancelar
    End Sub

    Private Sub FrmCnpjAutorizados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dto As CnpjAutorizadosDto = Nothing
        If Not String.IsNullOrEmpty(MireriaConfig.CNPJ_Autorizados) Then dto = JsonConvert.DeserializeObject(Of CnpjAutorizadosDto)(MireriaConfig.CNPJ_Autorizados)
        If dto?.Itens IsNot Nothing Then lstAutorizados.Items.AddRange(dto.Itens.ToArray())
    End Sub

    Private Sub txtDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDocumento.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e)
        If e.KeyChar = ChrW(Keys.Enter) Then btnAdicionar.PerformClick()
    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        Dim documento As String = txtDocumento.Text.Trim
        Dim valido As Boolean = (documento.Length = 11 AndAlso Util.ValidadorCnpjCpf.CPF(documento)) OrElse (documento.Length = 14 AndAlso Util.ValidadorCnpjCpf.CNPJ(documento))
        If Not valido Then
            MessageBox.Show(Me, "CPF/CNPJ inválido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf Not lstAutorizados.Items.Contains(documento) Then
            lstAutorizados.Items.Add(documento)
        End If
        txtDocumento.Clear()
        txtDocumento.Focus()
    End Sub

    Private Sub btnRemover_Click(sender As Object, e As EventArgs) Handles btnRemover.Click
        If lstAutorizados.SelectedIndex >= 0 Then lstAutorizados.Items.RemoveAt(lstAutorizados.SelectedIndex)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Dim dto As New CnpjAutorizadosDto With {.Itens = lstAutorizados.Items.Cast(Of String)().ToList()}
        MireriaConfig.CNPJ_Autorizados = JsonConvert.SerializeObject(dto)
        DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace

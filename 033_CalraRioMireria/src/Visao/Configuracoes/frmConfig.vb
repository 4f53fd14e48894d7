Imports Mireria.Configuracao
Imports System.Security.Cryptography.X509Certificates

Namespace Visao.Configuracoes
''' <summary>
''' The terminal's settings. With ConfiguracaoNFCe it shows the NFC-e page (the callers' Tag
''' "NFCe"): activation, the issuer's CNPJ and state, series and next number, environment, the
''' CSC and its ID, and the signing certificate (by subject in the user's store, or a file and
''' its password). Salvar writes them to MireriaConfig, which keeps them in the settings file.
''' </summary>
Public Class frmConfig

    Private Shared ReadOnly UFs As String() = {"AC", "AL", "AM", "AP", "BA", "CE", "DF", "ES", "GO", "MA", "MG", "MS", "MT", "PA", "PB", "PE", "PI", "PR", "RJ", "RN", "RO", "RR", "RS", "SC", "SE", "SP", "TO"}

    ''' <summary>
    ''' Shows (and saves) the NFC-e settings.
    ''' </summary>
    Public Property ConfiguracaoNFCe As Boolean

    Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        grpNFCe.Visible = ConfiguracaoNFCe
        If ConfiguracaoNFCe Then CarregarNFCe()
    End Sub

    Private Sub CarregarNFCe()
        cbUF.Items.AddRange(UFs)
        cbAmbiente.Items.AddRange({"1 - Produção", "2 - Homologação"})
        cbCertificado.Items.AddRange(GetCertificadosInstalados())

        chkAtivado.Checked = MireriaConfig.NFCe_Ativado
        txtCNPJ.Text = MireriaConfig.NFCe_CNPJ
        cbUF.SelectedItem = MireriaConfig.NFCe_UF
        txtSerie.Text = CStr(MireriaConfig.NFCe_Serie)
        txtNumero.Text = CStr(MireriaConfig.NFCe_Numero)
        ' tpAmb: 1 is production, 2 homologation.
        cbAmbiente.SelectedIndex = If(MireriaConfig.NFCe_TipoAmbiente = 1, 0, 1)
        txtCSC.Text = MireriaConfig.NFCe_CSC
        txtOrdemCSC.Text = MireriaConfig.NFCe_OrdemCSC
        cbCertificado.Text = MireriaConfig.NFCe_Certificado
        txtCertificadoArquivo.Text = MireriaConfig.NFCe_CertificadoArquivo
        txtCertificadoSenha.Text = MireriaConfig.NFCe_CertificadoSenha
    End Sub

    ''' <summary>
    ''' The subjects of the current user's certificates, as MireriaConfig.NFCe_X509Certificado
    ''' looks them up.
    ''' </summary>
    Private Shared Function GetCertificadosInstalados() As String()
        Dim store As New X509Store(StoreLocation.CurrentUser)
        Try
            store.Open(OpenFlags.ReadOnly)
            Return store.Certificates.Cast(Of X509Certificate2)().Select(Function(c) c.Subject).Distinct().ToArray()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return {}
        Finally
            store.Close()
        End Try
    End Function

    Private Sub btnCertificadoArquivo_Click(sender As Object, e As EventArgs) Handles btnCertificadoArquivo.Click
        Using dlg As New OpenFileDialog With {.Filter = "Certificado digital (*.pfx;*.p12)|*.pfx;*.p12|Todos os arquivos|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtCertificadoArquivo.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>
    ''' Nothing is saved while a number is not a number or the certificate file does not open
    ''' with its password.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        If ConfiguracaoNFCe AndAlso Not SalvarNFCe() Then Return
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Function SalvarNFCe() As Boolean
        Dim serie, numero, ordemCSC As Integer
        If Not LerNumero(txtSerie, "a série", serie) OrElse Not LerNumero(txtNumero, "o número da próxima NFC-e", numero) OrElse Not LerNumero(txtOrdemCSC, "o ID do CSC", ordemCSC) Then
            Return False
        End If
        Dim certificado = CertificateCloud.CertificateCloudInfoController.GetCertificateCurrent(txtCertificadoArquivo.Text, txtCertificadoSenha.Text)
        If Not String.IsNullOrEmpty(txtCertificadoArquivo.Text) AndAlso certificado Is Nothing Then
            MessageBox.Show(Me, "Não foi possível abrir o certificado digital com a senha informada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtCertificadoSenha.Focus()
            Return False
        End If

        MireriaConfig.NFCe_Ativado = chkAtivado.Checked
        MireriaConfig.NFCe_CNPJ = txtCNPJ.Text.Trim
        MireriaConfig.NFCe_UF = CStr(cbUF.SelectedItem)
        MireriaConfig.NFCe_Serie = serie
        MireriaConfig.NFCe_Numero = numero
        MireriaConfig.NFCe_TipoAmbiente = cbAmbiente.SelectedIndex + 1
        MireriaConfig.NFCe_CSC = txtCSC.Text.Trim
        MireriaConfig.NFCe_OrdemCSC = CStr(ordemCSC)
        MireriaConfig.NFCe_Certificado = cbCertificado.Text
        MireriaConfig.NFCe_CertificadoArquivo = txtCertificadoArquivo.Text
        MireriaConfig.NFCe_CertificadoSenha = txtCertificadoSenha.Text
        ' The validity the start's expiry warning follows: the file's certificate, else the one
        ' installed under the subject.
        Try
            certificado = If(certificado, MireriaConfig.NFCe_X509Certificado)
            If certificado IsNot Nothing Then MireriaConfig.NFCe_X509CertificadoValidade = certificado.NotAfter
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
        Return True
    End Function

    Private Function LerNumero(caixa As TextBox, nome As String, ByRef valor As Integer) As Boolean
        If Integer.TryParse(caixa.Text.Trim, valor) AndAlso valor >= 0 Then Return True
        MessageBox.Show(Me, $"Informe {nome} em números.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        caixa.Focus()
        Return False
    End Function

End Class
End Namespace

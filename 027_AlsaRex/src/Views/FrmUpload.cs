using AlsaRex.Models;
using AlsaRex.Services;
using AlsaRex.Utils;
using System;
using System.IO;
using System.Windows.Forms;

namespace AlsaRex.Views
{
    /// <summary>
    /// Envia o certificado digital (arquivo .pfx e senha) da Empresa para a Cloud
    /// </summary>
    public partial class FrmUpload : Form
    {
        private readonly CertificateConfigurationsModel _certificatesConfigurations;

        /// <summary>
        /// Informações do certificado enviado; UserCancel quando o Form foi fechado sem envio
        /// </summary>
        public CertificateInfoModel CertificateInfo { get; private set; } = new CertificateInfoModel() { UserCancel = true };

        public FrmUpload(CertificateConfigurationsModel certificatesConfigurations)
        {
            InitializeComponent();
            _certificatesConfigurations = certificatesConfigurations;
            var empresa = certificatesConfigurations.EmpresaConfigurations;
            lblEmpresa.Text = empresa.NomeEmpresa + " - " + empresa.CNPJ;
            if (File.Exists(certificatesConfigurations.CertificateBase64))
            {
                txtArquivo.Text = certificatesConfigurations.CertificateBase64;
            }
            txtSenha.Text = certificatesConfigurations.CertificatePassword;
        }

        private void btnProcurar_Click(object sender, EventArgs e)
        {
            using (var dlg = new OpenFileDialog() { Filter = "Certificado Digital (*.pfx;*.p12)|*.pfx;*.p12" })
            {
                if (dlg.ShowDialog(this) == DialogResult.OK)
                {
                    txtArquivo.Text = dlg.FileName;
                }
            }
        }

        private void btnEnviar_Click(object sender, EventArgs e)
        {
            try
            {
                var arquivo = txtArquivo.Text;
                var senha = txtSenha.Text;
                if (!File.Exists(arquivo))
                {
                    MessageBox.Show(this, "Selecione o arquivo do certificado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                if (string.IsNullOrEmpty(senha))
                {
                    MessageBox.Show(this, "Informe a senha do certificado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }

                var validade = CertificateService.GetDueDateCertificate(arquivo, senha);
                var criacao = CertificateService.GetCreateDateCertificate(arquivo, senha);
                var fileBase64 = FileConvert.FileToBase64(arquivo);
                var empresa = _certificatesConfigurations.EmpresaConfigurations;

                var service = new CertificateService(_certificatesConfigurations);
                if (!service.Upload(fileBase64, senha.EncryptText(key: empresa.MerchantId)))
                {
                    MessageBox.Show(this, "Não foi possível enviar o certificado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }

                CertificateInfo = new CertificateInfoModel()
                {
                    CNPJ = empresa.CNPJ,
                    FileBase64 = fileBase64,
                    ValidityDate = validade,
                    CreatedDate = criacao,
                    MerchantId = empresa.MerchantId,
                    MerchantSecret = empresa.MerchantSecret,
                    PasswordDecrypted = senha
                };
                DialogResult = DialogResult.OK;
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}

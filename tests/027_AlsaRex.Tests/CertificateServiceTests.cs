using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Forms;
using AlsaRex.Models;
using AlsaRex.Services;
using AlsaRex.Utils;
using AlsaRex.Views;
using CertificateApi;
using Xunit;

namespace AlsaRex.Tests
{
    // CertificateService and FrmUpload against the certificate API stand-in (stubs/CertificateApi),
    // started in-process on a free port with one account; teste.pfx has the password senha123.
    public class CertificateServiceTests : IDisposable
    {
        private const string Id = "cliente-id", Secret = "cliente-secret", Cnpj = "12345678000195", Senha = "senha123";
        private readonly CertificateApiServer servidor;
        private readonly string pasta = Path.Combine(Path.GetTempPath(), "alsarex-" + Guid.NewGuid().ToString("N"));
        private readonly string pfx = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "teste.pfx");

        public CertificateServiceTests()
        {
            Directory.CreateDirectory(pasta);
            servidor = new CertificateApiServer(StandInHttp.Portas.Livre());
            servidor.AddAccount(Id, Secret, Cnpj);
            servidor.Start();
            CertificateService.WEBSERVICE_URL = servidor.Url + "api";
        }

        public void Dispose()
        {
            servidor.Dispose();
            Directory.Delete(pasta, true);
        }

        private CertificateConfigurationsModel Config(string secret = Secret) => new CertificateConfigurationsModel
        {
            EmpresaConfigurations = new EmpresaConfigurationsModel { CNPJ = Cnpj, NomeEmpresa = "Empresa Teste", MerchantId = Id, MerchantSecret = secret },
            CertificateSaveLocation = Path.Combine(pasta, "baixado.pfx"),
            CertificateBase64 = pfx,
            CertificatePassword = Senha
        };

        private void EnviarComoOPrograma()
        {
            new CertificateService(Config()).Upload(Convert.ToBase64String(File.ReadAllBytes(pfx)), Senha.EncryptText(key: Id));
        }

        // Opens the upload form the way the program does and presses one of its buttons once it shows;
        // windows still open 5 s later (an error box) are closed so that a failing test ends.
        private static CertificateInfoModel AbrirFormEApertar(CertificateService service, Func<Form, IButtonControl> botao)
        {
            int ticks = 0;
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                var frm = Application.OpenForms.OfType<FrmUpload>().FirstOrDefault(f => f.Visible);
                if (ticks++ == 0 && frm == null) { ticks = 0; return; }
                if (ticks == 1) { frm.BeginInvoke(new Action(() => botao(frm).PerformClick())); return; }
                if (ticks > 50) foreach (var f in Application.OpenForms.Cast<Form>().ToList()) f.Close();
            };
            timer.Start();
            try
            {
                return service.OpenFormUpLoadCertificateGetInfo();
            }
            finally
            {
                timer.Stop();
                timer.Dispose();
            }
        }

        [Fact]
        public void OpenFormUpLoadCertificateGetInfo_UploadsTheFileAndReturnsItsInfo()
        {
            var info = AbrirFormEApertar(new CertificateService(Config()), f => f.AcceptButton);

            var cert = new X509Certificate2(pfx, Senha);
            Assert.False(info.UserCancel);
            Assert.Equal(Convert.ToBase64String(File.ReadAllBytes(pfx)), info.FileBase64);
            Assert.Equal(Senha, info.PasswordDecrypted);
            Assert.Equal(Cnpj, info.CNPJ);
            Assert.Equal(cert.NotAfter, info.ValidityDate);
            Assert.Equal(cert.NotBefore, info.CreatedDate);
            var nuvem = new CertificateService(Config()).DownloadGetInfo();
            Assert.Equal(info.FileBase64, nuvem.FileBase64);
            Assert.Equal(Senha, nuvem.PasswordDecrypted);
        }

        [Fact]
        public void OpenFormUpLoadCertificateGetInfo_CancelSendsNothingAndMarksUserCancel()
        {
            var service = new CertificateService(Config());

            var info = AbrirFormEApertar(service, f => f.CancelButton);

            Assert.True(info.UserCancel);
            Assert.Null(service.DownloadGetInfo());
        }

        [Fact]
        public void DownloadGetInfo_GivesTheUploadedCertificateWithThePasswordDecrypted()
        {
            EnviarComoOPrograma();

            var info = new CertificateService(Config()).DownloadGetInfo();

            Assert.Equal(Cnpj, info.CNPJ);
            Assert.Equal(Convert.ToBase64String(File.ReadAllBytes(pfx)), info.FileBase64);
            Assert.Equal(Senha, info.PasswordDecrypted);
            Assert.Equal(Id, info.MerchantId);
            Assert.Equal(Secret, info.MerchantSecret);
            Assert.False(info.UserCancel);
        }

        [Fact]
        public void DownloadGetFileSaveLocation_WritesTheCertificateWhereConfigured()
        {
            EnviarComoOPrograma();
            var config = Config();

            var local = new CertificateService(config).DownloadGetFileSaveLocation();

            Assert.Equal(config.CertificateSaveLocation, local);
            Assert.Equal(new X509Certificate2(pfx, Senha).Thumbprint, new X509Certificate2(local, Senha).Thumbprint);
        }

        [Fact]
        public void UtilitiesService_EncryptsAndDecryptsWithTheKeyCutOrPaddedTo32()
        {
            var util = new UtilitiesService();
            string longa = new string('k', 32) + "resto", curta = "chave";

            var cifrado = util.Util_EncryptText("senha secreta", longa);

            Assert.NotEqual("senha secreta", cifrado);
            Assert.Equal("senha secreta", util.Util_DecryptText(cifrado, new string('k', 32)));
            Assert.Equal("çã", util.Util_DecryptText(util.Util_EncryptText("çã", curta), curta.PadLeft(32, '0')));
            Assert.Equal("", util.Util_EncryptText("", curta));
            Assert.Equal("", util.Util_DecryptText(cifrado, null));
        }

        [Fact]
        public void Download_EmptyAnswerBeforeAnyUploadGivesNull()
        {
            Assert.Null(new CertificateService(Config()).DownloadGetInfo());
        }

        [Fact]
        public void WrongStatusCodes_ThrowTheirMessages()
        {
            var negado = Assert.Throws<Exception>(() => new CertificateService(Config("errado")).DownloadGetInfo());
            Assert.StartsWith("Falha na autenticação", negado.Message);
            Assert.StartsWith("Falha na autenticação", Assert.Throws<Exception>(() => new CertificateService(Config("errado")).Upload("AAAA", "x")).Message);

            var invalido = Assert.Throws<Exception>(() => new CertificateService(Config()).Upload("", "x"));
            Assert.Equal("certificatetobase64 e certificatepassword são obrigatórios", invalido.Message);
        }

        [Fact]
        public void ServiceDown_DownloadAndUploadThrow()
        {
            using (var fechada = new StandInHttp.PortaFechada())
            {
                CertificateService.WEBSERVICE_URL = fechada.Url + "/api";
                var service = new CertificateService(Config());

                Assert.Throws<Exception>(() => service.DownloadGetInfo());
                Assert.Throws<Exception>(() => service.Upload("AAAA", "x"));
            }
        }
    }
}

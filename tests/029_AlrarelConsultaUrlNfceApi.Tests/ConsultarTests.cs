using System;
using System.Linq;
using Alrarel.ConsultaUrlNfce.Api;
using Alrarel.ConsultaUrlNfce.Api.Properties;
using ConsultaUrlNfce;
using StandInHttp;
using Xunit;

namespace Alrarel.ConsultaUrlNfce.Api.Tests
{
    // Consultar against the URL service stand-in (stubs/ConsultaUrlNfce, 5 states in estados.json);
    // the cached setting starts each test at its default (27 states).
    public class ConsultarTests : IDisposable
    {
        private readonly ServidorUrlsNfce servidor;

        public ConsultarTests()
        {
            Settings.Default.Reset();
            servidor = new ServidorUrlsNfce(Portas.Livre());
            servidor.Start();
            Consultar.UrlWebService = servidor.Url;
        }

        public void Dispose() => servidor.Dispose();

        [Fact]
        public void BuscarURls_CachesTheServiceListAndGetUrlsReadsIt()
        {
            Assert.Equal(27, Consultar.GetUrls().Count);

            Consultar.BuscarURls(false);

            var urls = Consultar.GetUrls();
            Assert.Equal(new[] { "MG", "PR", "RJ", "RS", "SP" }, urls.Select(u => u.Uf));
            Assert.Equal(35, Consultar.GetUrls("sp").CodigoUf);
            Assert.Equal("www.nfce.fazenda.sp.gov.br/NFCeConsultaPublica", Consultar.GetUrls("SP").UrlProducaoConsulta);
            Assert.Equal(0, Consultar.GetUrls("XX").CodigoUf);
        }

        [Fact]
        public void BuscarURlsOfOneState_ReplacesOnlyThatStateInTheCache()
        {
            Consultar.BuscarURls("mg");

            var urls = Consultar.GetUrls();
            Assert.Equal(27, urls.Count);
            Assert.Single(urls, u => u.Uf == "MG");
            Assert.Equal("https://hnfce.fazenda.mg.gov.br/portalnfce/sistema/qrcode.xhtml", Consultar.GetUrls("MG").UrlHomologacaoQrcode);
            Assert.Equal("http://www.sefaznet.ac.gov.br/nfce/qrcode?", Consultar.GetUrls("AC").UrlProducaoQrcode);
        }

        [Fact]
        public void ServiceDownOrWrongStatus_KeepsTheCache()
        {
            using var fechada = new PortaFechada();
            Consultar.UrlWebService = fechada.Url + "/";
            Consultar.BuscarURls(false);
            Consultar.BuscarURls("MG");
            Assert.Equal(27, Consultar.GetUrls().Count);
            Assert.Null(Consultar.GetUrls("SP").UrlProducaoConsulta);

            // 404 from the stand-in for a path it does not serve.
            Consultar.UrlWebService = servidor.Url + "outro/";
            Consultar.BuscarURls(false);
            Consultar.BuscarURls("SP");
            Assert.Equal(27, Consultar.GetUrls().Count);
            Assert.Null(Consultar.GetUrls("SP").UrlProducaoConsulta);
        }

        [Fact]
        public void EmptyAnswer_KeepsTheCache()
        {
            // A state the service does not list comes back as an empty list.
            Consultar.BuscarURls("AC");
            Assert.Equal("http://www.sefaznet.ac.gov.br/nfce/qrcode?", Consultar.GetUrls("AC").UrlProducaoQrcode);
        }

        [Fact]
        public void QrCodeLink_GivesTheConsultationUrlWithItsScheme()
        {
            const string link = "https://hnfce.fazenda.mg.gov.br/portalnfce/sistema/qrcode.xhtml?p=31201212345678000190650010000000011000000010|2|2|1|ABC";
            Assert.Equal("https://hnfce.fazenda.mg.gov.br/portalnfce/sistema/qrcode", Core.getURLConsultaByQRCode(link));
        }
    }
}

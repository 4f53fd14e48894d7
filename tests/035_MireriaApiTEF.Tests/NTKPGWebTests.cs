using System;
using System.Globalization;
using System.IO;
using System.Threading;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.NTKPGWeb;
using Xunit;

namespace Mireria.Api.TEF.Tests
{
    // NTKPGWebTEFApi against the NTK POS library stand-in (stubs/PTI_DLL): one simulated Wi-Fi terminal,
    // which prints its receipts into POS_<terminal>.txt in the log folder.
    public class NTKPGWebTests : IDisposable
    {
        private readonly string pasta = Path.Combine(Path.GetTempPath(), "ntk" + Guid.NewGuid().ToString("N"));
        private readonly CultureInfo cultura = Thread.CurrentThread.CurrentCulture;

        public NTKPGWebTests()
        {
            Directory.CreateDirectory(pasta);
            // The program runs in pt-BR: the amount goes to the terminal as "1250" for 12,50.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("pt-BR");
        }

        public void Dispose()
        {
            Thread.CurrentThread.CurrentCulture = cultura;
            Directory.Delete(pasta, true);
        }

        private NTKPGWebTEFApi Api(string pastaLog = null)
        {
            return new NTKPGWebTEFApi(new NTKPGWebConfig(pastaLog ?? pasta, 10000, 1, 30, "EMPRESA EXEMPLO", false, true, false, false, true, false));
        }

        [Fact]
        public void AutorizacaoNoTerminalDevolveATransacaoEImprimeOComprovante()
        {
            NTKPGWebTEFApi api = Api();
            TerminalInfo terminal = Assert.Single(api.GetListaTerminais());

            Transacao transacao = api.AutorizarTransacao(terminal, "000123", 25.90M);

            Assert.Equal(25.90M, transacao.Valor);
            Assert.Matches("^[0-9]{6}$", transacao.CodigoAutorizacao);
            Assert.False(string.IsNullOrEmpty(transacao.NSU));
            Assert.Equal("MASTERCARD", transacao.Bandeira);
            Assert.Equal("000123", transacao.NumeroCupomFiscal);
            Assert.Equal("Á vista", transacao.TipoParcelamento);
            Assert.Same(terminal, transacao.Dispositivo);
            Assert.Contains("VALOR: R$ 25,90", transacao.ViaCliente[0]);
            string papel = File.ReadAllText(Path.Combine(pasta, "POS_" + terminal.terminalId + ".txt"));
            Assert.Contains("VIA ESTABELECIMENTO", papel);
            Assert.Contains(transacao.CodigoAutorizacao, papel);
        }

        [Fact]
        public void ValorVaiEmCentavosTambemNumaCulturaComPontoDecimal()
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
            NTKPGWebTEFApi api = Api();
            TerminalInfo terminal = Assert.Single(api.GetListaTerminais());

            Transacao venda = api.AutorizarTransacao(terminal, "000124", 25.90M);
            Assert.Equal(25.90M, venda.Valor);

            // The refund throws when the terminal refuses the amount.
            api.Estorno(terminal, 25.90M, venda.NSU, DateTime.Today);
        }

        [Fact]
        public void VendaNaoConfirmadaEDesfeitaNoTerminal()
        {
            NTKPGWebTEFApi api = Api();
            TerminalInfo terminal = Assert.Single(api.GetListaTerminais());
            Transacao venda = api.AutorizarTransacao(terminal, "000125", 10M);

            Assert.True(api.NaoConfirmar(venda));

            // Undone, the sale is no longer there to be refunded.
            Exception estorno = Assert.Throws<Exception>(() => api.Estorno(terminal, 10M, venda.NSU, DateTime.Today));
            Assert.Contains("A transação foi realizada, entretanto falhou.", estorno.Message);
        }

        [Fact]
        public void ErrosDoTerminalSaoLancadosComAMensagemDoCodigo()
        {
            Exception semPasta = Assert.Throws<Exception>(() => Api(Path.Combine(pasta, "nao", "existe")));
            Assert.Contains("Não foi possível utilizar o diretório informado.", semPasta.Message);

            NTKPGWebTEFApi api = Api();
            Exception desconectado = Assert.Throws<Exception>(() => api.AutorizarTransacao(new TerminalInfo { terminalId = "1" }, "", 10M));
            Assert.Contains("O terminal não está conectado", desconectado.Message);

            TerminalInfo terminal = Assert.Single(api.GetListaTerminais());
            Environment.SetEnvironmentVariable("PTI_STANDIN_NEGAR", "1");
            try
            {
                Exception negada = Assert.Throws<Exception>(() => api.AutorizarTransacao(terminal, "", 10M));
                Assert.Contains("A transação foi realizada, entretanto falhou.", negada.Message);
            }
            finally
            {
                Environment.SetEnvironmentVariable("PTI_STANDIN_NEGAR", null);
            }
        }
    }
}

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.Paygoweb;
using Mireria.Api.TEF.TEFs.SITEF.Tabelas;
using Mireria.TEF.TEFs.Paygoweb.CustomClasses;
using Xunit;

namespace Mireria.Api.TEF.Tests
{
    // PaygowebApi against the PayGo Web library stand-in (stubs/PGWebLib): the FrmPaygoweb loop runs as
    // in the program; OperadorTela plays the operator, choosing the menu option and pressing OK.
    public class PaygowebTests
    {
        private static PaygowebApi Api(string pdc = "123456")
        {
            return new PaygowebApi(new PaygowebConfig { Pdc = pdc, CnpjLogista = "11222333000181", IpDestino = "127.0.0.1:17500" });
        }

        [Fact]
        public void AutorizarVendaCreditoDevolveTransacaoAprovadaComComprovantes()
        {
            Transacao transacao;
            using (OperadorTela operador = new OperadorTela("CREDITO"))
                transacao = Api().Autorizar(10.50M);

            Assert.True(transacao.TransacaoAprovada);
            Assert.Equal(10.50M, transacao.Valor);
            Assert.Equal(TransacaoTipo.CARTAO_CREDITO, transacao.Tipo);
            Assert.Equal("VISA", transacao.Bandeira);
            Assert.Matches("^[0-9]{6}$", transacao.CodigoAutorizacao);
            Assert.False(string.IsNullOrEmpty(transacao.NSU));
            Assert.Contains("VALOR: R$ 10,50", transacao.ViaCliente);
            Assert.Contains("VIA ESTABELECIMENTO", transacao.ViaEstabelecimento);
        }

        [Fact]
        public void CartaoRecusadoNaoAprovaATransacao()
        {
            Environment.SetEnvironmentVariable("PGWEBLIB_NEGAR", "1");
            try
            {
                Transacao transacao;
                using (OperadorTela operador = new OperadorTela("DEBITO"))
                {
                    transacao = Api().Autorizar(20M);
                    Assert.StartsWith("TRANSACAO NAO AUTORIZADA", operador.Mensagens.Last());
                }
                Assert.False(transacao.TransacaoAprovada);
                Assert.Null(transacao.CodigoAutorizacao);
            }
            finally
            {
                Environment.SetEnvironmentVariable("PGWEBLIB_NEGAR", null);
            }
        }

        [Fact]
        public void AdministrativoExecutaAOpcaoEscolhidaNoMenu()
        {
            using (OperadorTela operador = new OperadorTela("TESTE DE COMUNICACAO"))
            {
                Assert.NotNull(Api().Administrativo());
                Assert.Equal("TESTE DE COMUNICACAO OK", operador.Mensagens.Last());
            }
        }

        [Fact]
        public void InstallPdcInstalaOPontoDeCapturaConfigurado()
        {
            using (OperadorTela operador = new OperadorTela(null))
            {
                Api("778899").InstallPdc();
                Assert.Equal("PONTO DE CAPTURA 778899 INSTALADO", operador.Mensagens.Last());
            }
        }

        // Answers the windows of the PayGo flow while a modal loop runs on this thread: picks the given
        // option in FrmMenu, and presses OK in FrmPaygoweb once it shows its result (kept in Mensagens).
        private sealed class OperadorTela : IDisposable
        {
            private readonly Timer timer = new Timer { Interval = 200 };
            private readonly string opcao;
            public readonly List<string> Mensagens = new List<string>();

            public OperadorTela(string opcao)
            {
                this.opcao = opcao;
                timer.Tick += (s, e) => Atender();
                timer.Start();
            }

            private void Atender()
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (form is FrmMenu)
                    {
                        ListBox lista = (ListBox)form.Controls.Find("lstOpcoes", true)[0];
                        lista.SelectedIndex = lista.Items.IndexOf(opcao);
                        ((Button)form.Controls.Find("btnOk", true)[0]).PerformClick();
                    }
                    else if (form is Mireria.Api.TEF.TEFs.Paygoweb.Visao.FrmPaygoweb)
                    {
                        Button ok = (Button)form.Controls.Find("btnOk", true)[0];
                        if (ok.Visible)
                        {
                            Mensagens.Add(form.Controls.Find("lbResponse", true)[0].Text);
                            ok.PerformClick();
                        }
                    }
                }
            }

            public void Dispose()
            {
                timer.Stop();
                timer.Dispose();
            }
        }
    }
}

using System;
using System.Collections.Generic;
using System.Threading;
using Mireria.Api.TEF.Interface;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.SITEF;
using Xunit;

namespace Mireria.Api.TEF.Tests
{
    // The SiTef interactive session (TEFApi over SITEFApi and Interacao) against the CliSiTef stand-in
    // (stubs/CliSiTef): the test plays the operator's screen through the API's events.
    public class SITEFTests
    {
        private const string CARTAO = "4111111111111111";

        private sealed class Operador
        {
            public readonly TEFApi Api;
            private readonly ManualResetEventSlim fim = new ManualResetEventSlim();
            private string pergunta = "";
            public readonly List<string> Menus = new List<string>();
            public Func<string, string> Resposta;
            public bool Sucesso;

            public Operador(Func<string, string> resposta)
            {
                Resposta = resposta;
                Api = new TEFApi(new SITEFConfig("127.0.0.1", "00000001", "SW000001", false, "1234", "", ""));
                Api.OnSetMenu += t => { if (t != "") { pergunta = t; Menus.Add(t); } };
                Api.OnSetMensagemOperador += t => { if (t != "") pergunta = t; };
                // A field to fill (size above zero): answered at once, as the operator would.
                Api.OnSetEntradaOperador += (t, visivel, tamanho, mascara) =>
                {
                    if (visivel && tamanho > 0)
                        Api.SetEntradaUsuario(Resposta(pergunta));
                };
                Api.OnOperacaoFinalizada += s => { Sucesso = s; fim.Set(); };
            }

            public Transacao Aguardar()
            {
                Assert.True(fim.Wait(TimeSpan.FromSeconds(30)), "a sessão do SiTef não terminou");
                fim.Reset();
                return Api.GetTransacao();
            }
        }

        private static Transacao VendaConfirmada(Operador operador, decimal valor)
        {
            operador.Api.AutorizarGerenciavel(TipoOperacao.Credito, valor, "000321");
            Transacao venda = operador.Aguardar();
            Assert.True(operador.Sucesso);
            operador.Api.Finalizar();
            return venda;
        }

        [Fact]
        public void VendaInterativaAprovadaDevolveATransacao()
        {
            Operador operador = new Operador(p => p.Contains("numero do cartao") ? CARTAO : "");
            Transacao venda = VendaConfirmada(operador, 10M);

            Assert.Equal("0", venda.Status);
            Assert.Equal(10M, venda.Valor);
            Assert.Equal("VISA", venda.Bandeira);
            Assert.Equal("Redecard", venda.Rede);
            Assert.Matches("^[0-9]{6}$", venda.CodigoAutorizacao);
            Assert.False(string.IsNullOrEmpty(venda.NSU));
            Assert.Equal("000321", venda.NumeroCupomFiscal);
            Assert.Contains("VALOR R$ 10,00", venda.ViaCliente);
            Assert.Contains("SITEF - VIA ESTABELECIMENTO", venda.ViaEstabelecimento);
        }

        [Fact]
        public void EstornoCancelaAVendaConfirmada()
        {
            Operador operador = new Operador(p => p.Contains("numero do cartao") ? CARTAO : "");
            Transacao venda = VendaConfirmada(operador, 15M);

            operador.Resposta = p => p.Contains("NSU") ? venda.NSU : p.Contains("valor") ? "15,00" : "";
            operador.Api.Estorno();
            Transacao estorno = operador.Aguardar();

            Assert.True(operador.Sucesso);
            Assert.Contains("CANCELAMENTO", estorno.ViaCliente);
            Assert.Contains("NSU ORIGINAL: " + venda.NSU, estorno.ViaCliente);
        }

        [Fact]
        public void CartaoRecusadoTerminaASessaoSemSucesso()
        {
            Operador operador = new Operador(p => p.Contains("numero do cartao") ? "4111111111111112" : "");
            operador.Api.AutorizarGerenciavel(TipoOperacao.Credito, 10M, "000322");
            Transacao transacao = operador.Aguardar();

            Assert.False(operador.Sucesso);
            Assert.Equal("CANCELAMENTO_SELF", transacao.Status);
            Assert.Null(transacao.CodigoAutorizacao);
            Assert.Contains("negada pelo autorizador", operador.Menus);
        }

        [Fact]
        public void ModalidadeRecusadaNoInicioTerminaASessaoSemSucesso()
        {
            Operador operador = new Operador(p => "");
            operador.Api.RecargaCelularGerenciavel();
            Transacao transacao = operador.Aguardar();

            Assert.False(operador.Sucesso);
            Assert.Equal("CANCELAMENTO_SELF", transacao.Status);
            Assert.Contains("fornecida uma modalidade inválida", operador.Menus);
        }

        [Fact]
        public void ConfiguracaoRecusadaImpedeAApi()
        {
            Exception erro = Assert.Throws<Exception>(() => new TEFApi(new SITEFConfig("127.0.0.1", "LOJA", "SW000001", false, "", "", "")));
            Assert.Contains("código da loja inválido", erro.Message);
        }
    }
}

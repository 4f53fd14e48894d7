using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.Reflection;
using System.Threading;
using BinaForAccess;
using IcBoxClassLibrary;
using Xunit;

namespace BinaForAccess.Tests
{
    // API keeps its device and port in static fields: the tests of this class run one after another
    // and each ends by disconnecting and unplugging its box.
    public class APITests : IDisposable
    {
        private readonly API api = new API();
        private readonly List<Aparelho> aparelhos = new List<Aparelho>();
        private readonly BlockingCollection<Dictionary<string, string>> ligacoes = new BlockingCollection<Dictionary<string, string>>();
        private readonly List<Dictionary<string, string>> status = new List<Dictionary<string, string>>();

        public APITests()
        {
            api.LigacaoRecebida += d => ligacoes.Add((Dictionary<string, string>)d);
            api.StatusRetorno += d => status.Add((Dictionary<string, string>)d);
            api.DigitoLinhaExterna = "";
        }

        public void Dispose()
        {
            api.FinalizarMonitoramento();
            api.Desconectar();
            foreach (Aparelho aparelho in aparelhos)
            {
                aparelho.Desinstalar();
            }
        }

        private Aparelho Instalar(string porta)
        {
            Aparelho aparelho = IcBox.InstalarAparelho(porta);
            aparelhos.Add(aparelho);
            api.Porta = porta;
            return aparelho;
        }

        private Dictionary<string, string> ProximaLigacao()
        {
            Dictionary<string, string> ligacao;
            Assert.True(ligacoes.TryTake(out ligacao, 10000), "nenhuma LigacaoRecebida");
            return ligacao;
        }

        [Fact]
        public void Monitoramento_RecebeLigacaoComDddETelefone_AteSerFinalizado()
        {
            Aparelho aparelho = IcBox.InstalarAparelho("COM5");
            aparelhos.Add(aparelho);
            api.Porta = "5";

            api.IniciarMonitoramento();
            Assert.True(api.MonitoramentoIniciado);
            aparelho.Tocar("11987654321");

            Dictionary<string, string> ligacao = ProximaLigacao();
            Assert.Equal("11", ligacao["ddd"]);
            Assert.Equal("987654321", ligacao["telefone"]);
            Assert.EndsWith("11987654321", ligacao["telefoneCompleto"]);
            Assert.Empty(status);

            api.FinalizarMonitoramento();
            Stopwatch relogio = Stopwatch.StartNew();
            while (api.MonitoramentoIniciado && relogio.ElapsedMilliseconds < 5000)
            {
                Thread.Sleep(50);
            }
            Assert.False(api.MonitoramentoIniciado);
        }

        [Fact]
        public void Monitoramento_TelefoneFixoTemOitoDigitos()
        {
            Aparelho aparelho = Instalar("COM6");
            api.IniciarMonitoramento();
            aparelho.Tocar("4133334444");

            Dictionary<string, string> ligacao = ProximaLigacao();
            Assert.Equal("41", ligacao["ddd"]);
            Assert.Equal("33334444", ligacao["telefone"]);
        }

        [Fact]
        public void Monitoramento_DuasLigacoesNoMesmoEvento_AvisaAsDuas()
        {
            Aparelho aparelho = Instalar("COM10");
            api.IniciarMonitoramento();
            aparelho.TocarJuntas("11987654321", "4133334444");

            Assert.Equal("987654321", ProximaLigacao()["telefone"]);
            Assert.Equal("33334444", ProximaLigacao()["telefone"]);
        }

        [Fact]
        public void Discar_DiscaDigitoDaLinhaExternaMaisNumero()
        {
            Aparelho aparelho = Instalar("COM7");
            aparelho.NoGancho = false;
            api.DigitoLinhaExterna = "0";

            api.Discar("1133334444");

            Assert.Equal(new[] { "01133334444" }, aparelho.NumerosDiscados);
            Assert.Empty(status);
        }

        [Fact]
        public void Discar_Falhas()
        {
            Aparelho aparelho = Instalar("COM7");

            // Handset on the hook: nothing is dialed.
            api.Discar("1133334444");
            Assert.Equal("2", Assert.Single(status)["codigo"]);

            // Too short a number: silently ignored.
            status.Clear();
            aparelho.NoGancho = false;
            api.Discar("3333444");
            Assert.Empty(status);

            // No tone on the line.
            aparelho.LinhaComTom = false;
            api.Discar("1133334444");
            Assert.Equal("3", Assert.Single(status)["codigo"]);
            Assert.Empty(aparelho.NumerosDiscados);

            // The box stops answering after the port was opened.
            status.Clear();
            aparelho.Desinstalar();
            api.Discar("1133334444");
            Assert.Equal("1", Assert.Single(status)["codigo"]);
        }

        [Fact]
        public void ChecarConexao_VerdadeiroSoEnquantoOAparelhoResponde()
        {
            Aparelho aparelho = Instalar("COM8");

            Assert.True(api.ChecarConexao());
            aparelho.Desinstalar();
            Assert.False(api.ChecarConexao());
        }

        [Fact]
        public void Desconectar_LiberaAPorta()
        {
            Aparelho aparelho = Instalar("COM9");
            Assert.True(api.ChecarConexao());

            api.Desconectar();

            Assert.False(aparelho.PortaAberta);
            Assert.True(new IcBox().openCom("COM9"));
        }

        [Fact]
        public void PortaQueNaoAbre_AvisaPorStatusRetorno()
        {
            // No box on the port: an error (codigo 1) from every job.
            api.Porta = "COM3";
            api.Discar("1133334444");
            Assert.Equal("1", Assert.Single(status)["codigo"]);
            Assert.Contains("COM3", status[0]["descricao"]);
            api.Desconectar();

            status.Clear();
            api.IniciarMonitoramento();
            Assert.Equal("1", Assert.Single(status)["codigo"]);
            Assert.False(api.MonitoramentoIniciado);
            api.Desconectar();

            Assert.False(api.ChecarConexao());
            api.Desconectar();

            // Port held by another program: the library's warning comes back as codigo 2.
            Instalar("COM4");
            new IcBox().openCom("COM4");
            status.Clear();
            api.Discar("1133334444");
            Assert.Equal("2", Assert.Single(status)["codigo"]);
        }

        [Fact]
        public void EventosCom_ParametrosPassamPorIDispatch()
        {
            // A COM client's sink takes the events through IDispatch, which marshals no generic type; the
            // runtime joins each sink method to the event whose handler takes the same parameter types.
            foreach (MethodInfo metodo in typeof(IBinaEvents).GetMethods())
            {
                Type[] tipos = Array.ConvertAll(metodo.GetParameters(), p => p.ParameterType);
                Assert.DoesNotContain(tipos, t => t.IsGenericType);
                MethodInfo invoke = typeof(API).GetEvent(metodo.Name).EventHandlerType.GetMethod("Invoke");
                Assert.Equal(tipos, Array.ConvertAll(invoke.GetParameters(), p => p.ParameterType));
            }
        }

        [Fact]
        public void Tipos_ConverteNomeDoRetorno()
        {
            Tipos.RetornoTelefone resultado = Tipos.RetornoTelefone.telefone;
            Tipos.RetornoTelefoneConversor.TryParse("completo", ref resultado);
            Assert.Equal(Tipos.RetornoTelefone.telefoneCompleto, resultado);
            Tipos.RetornoTelefoneConversor.TryParse("DDD", ref resultado);
            Assert.Equal(Tipos.RetornoTelefone.ddd, resultado);
            Tipos.RetornoTelefoneConversor.TryParse("Telefone", ref resultado);
            Assert.Equal(Tipos.RetornoTelefone.telefone, resultado);
            Tipos.RetornoTelefoneConversor.TryParse("outro", ref resultado);
            Assert.Equal(Tipos.RetornoTelefone.telefone, resultado);
        }
    }
}

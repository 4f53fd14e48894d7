using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using BackOfficeApi;
using CalraRio.ApiManager.Controller;
using CalraRio.ApiManager.Controller.Modulos.Comandos;
using CalraRio.ApiManager.Model;
using CalraRio.ApiManager.Model.ComandoParametros;
using CalraRio.ApiManager.Util;
using IntegracaoBriveVo.Controller;
using Mireria.Configuracao;
using Mireria.DataManager.Modelo;
using StandInHttp;
using Xunit;

// The clients keep their token and profile in static state: the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CalraRio.ApiManager.Tests
{
    /// <summary>
    /// One back-office stand-in (stubs/BackOfficeApi) for the class, the profile stored the way
    /// frmConfigBriveVo stores it (ConfigBriveVoController, BRIVEVO_Config) and made active the
    /// way the program's start does (ControllerBase.SetConfig); MariaDB as in the other tests.
    /// </summary>
    public sealed class BackOffice : IDisposable
    {
        private static readonly string Pasta = Path.Combine(Path.GetTempPath(), "mireria004-" + Guid.NewGuid().ToString("N"));

        public BackOffice()
        {
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Pasta);
            MireriaConfig.ServidorTipo = Mireria.Configuracao.Enuns.TipoServidor.MYSQL;
            MireriaConfig.BAR_TipoBanco = Mireria.Configuracao.Enuns.TipoServidor.MYSQL;
            MireriaConfig.Mobilidade_Servidor = "127.0.0.1";
            MireriaConfig.Mobilidade_ServidorDatabase = "mireria_test";
            MireriaConfig.Mobilidade_ServidorUsuario = "mireria";
            MireriaConfig.Mobilidade_ServidorSenha = "mireria";

            Servidor = new BackOfficeServer(Portas.Livre());
            Servidor.Start();
            Monitor = new PortaFechada();
            HealthCheck.WsUrl = Monitor.Url + "/";

            ConfigBriveVoController.Add(new ConfigBriveVo
            {
                URL = Servidor.Url + "/api?empresa_cnpj=11222333000181",
                ClientID = "cliente-loja-1",
                SecretID = "segredo-loja-1",
                DeviceID = "PDV-01",
                Device = "PDV-01",
                Empresa = "1",
            });
            Perfil = ConfigBriveVoController.GetConfig().Single();
            ControllerBase.SetConfig(Perfil);
        }

        public BackOfficeServer Servidor { get; }
        public PortaFechada Monitor { get; }
        public ConfigBriveVo Perfil { get; }

        public void Dispose()
        {
            Servidor.Dispose();
            Monitor.Dispose();
        }
    }

    public partial class ApiManagerTests : IClassFixture<BackOffice>
    {
        private readonly BackOffice backOffice;

        public ApiManagerTests(BackOffice backOffice)
        {
            this.backOffice = backOffice;
            ControllerBase.SetConfig(backOffice.Perfil);
            BriveVoController.InvalidarToken();
        }

        [Fact]
        public void ProdutosBaixadosPelaV2ViramMercadorias()
        {
            string timestamp = "";
            var grupos = ApiManagerController.GetGrupos();
            List<Mercadoria> mercadorias = ApiManagerController.GetMercadorias(1, ref timestamp, grupos);

            Assert.Contains(mercadorias, m => m.ID == 1 && m.Descricao == "REFRIGERANTE LATA");
            Assert.True(long.Parse(timestamp) > 0);
            Assert.Equal(mercadorias.Count, ApiManagerController.GetMercadoriasLojas("LOJA 1").Count(l => l.Loja == "LOJA 1"));
        }

        [Fact]
        public void ProdutosBaixadosPelaV1ViramMercadorias()
        {
            string timestamp = "";
            List<Mercadoria> mercadorias = ApiManagerController.GetMercadorias(1, ref timestamp, ApiManagerController.GetGrupos(), false);

            Assert.Equal(new[] { "Refrigerante lata", "X-Burger" }, mercadorias.Select(m => m.Descricao));
        }

        [Fact]
        public void PromocaoDoBackOfficeMantemPrecoEQuantidadesNaCulturaDoCaixa()
        {
            var cultura = System.Threading.Thread.CurrentThread.CurrentCulture;
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("pt-BR");
            try
            {
                var promocao = new IntegracaoBriveVo.API.Models.BriveVo.API.ProdutoPromocaoData
                {
                    id = 1,
                    descricao = "LEVE 3 PAGUE 2",
                    data_hora_inicio = "2024-03-01 00:00:00",
                    data_hora_fim = "2024-03-31 23:59:59",
                    hora_inicio = "00:00:00",
                    hora_fim = "23:59:59",
                    ativa = "1",
                    itens = new List<IntegracaoBriveVo.API.Models.BriveVo.API.ProdutoPromocaoItens>
                    {
                        new IntegracaoBriveVo.API.Models.BriveVo.API.ProdutoPromocaoItens { produto_id = "1", quantidade = "3.000", quantidade_bonificada = "1.000", valor_promocional_unidade = "5.90" },
                    },
                };

                MercadoriaPromocao item = CalraRio.ApiManager.Conversion.ProdutoPromocaoDataTMercadoriaPromocao.DoConversion(promocao).Single();
                Assert.Equal(5.90m, item.Preco);
                Assert.Equal(3, item.QuantidadeCriterio);
                Assert.Equal(1, item.PromocaoQuantidadeBonificada);
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = cultura;
            }
        }

        [Fact]
        public void VendaEnviadaEhLidaDeVolta()
        {
            var chave = Guid.NewGuid().ToString();
            var pedido = new Pedido
            {
                Chave = chave,
                NFCe_NRO = 321,
                NFCe_Serie = "1",
                DataVenda = DateTime.Today,
                HoraVenda = DateTime.Now,
                ClienteID = 1,
                Itens = new List<PedidoItem>(),
                Pagamentos = new List<Pagamento>(),
            };
            var empresa = new Empresa { ID = 1 };

            Assert.True(ApiManagerController.EnviarPedido(pedido, new List<ContasReceber>(), new List<Cartao>(), empresa, new List<BriveVoFormaPagamento>()), pedido.CacheErro);

            // Read back through the sales listing (vendas/filtro); the stand-in keeps the sale as sent.
            var lidos = new IntegracaoBriveVo.API.Controller.ControllerPedidoVenda(ControllerBase.GetConfig()).GetAll();
            Assert.Contains(lidos.data, v => v.api_guid == chave && v.numero_nfe == "321");
        }

        [Fact]
        public void CaixaAbertoLidoEFechado()
        {
            var caixa = new CaixaRegistro { DataAbertura = DateTime.Now, Turno = "1", IntegracaoId = 0 };

            long id = ApiManagerController.FinanceiroCaixaAbrir(caixa);
            Assert.True(id > 0);
            Assert.Equal(id, ApiManagerController.FinanceiroCaixaAberto().Single().IntegracaoId);

            caixa.IntegracaoId = (int)id;
            caixa.Fechado = true;
            caixa.DataFechamento = DateTime.Now;
            Assert.Equal(id, ApiManagerController.FinanceiroCaixaFechar(caixa));
            Assert.Empty(ApiManagerController.FinanceiroCaixaAberto());
        }

        [Fact]
        public void ComandoDeMesaEnviadoEhBuscado()
        {
            ComandosController.SetConfig(backOffice.Perfil);
            var comando = new Comando
            {
                descricao = "Chamar garçom",
                dispositivo_origem = "TABLET-01",
                dispositivo_destino = "PDV-01",
                parametro = new Mensagem { titulo = "Mesa 4", mensagem = "Chamar garçom" },
            };
            comando.tipo = CalraRio.ApiManager.Model.Tipos.ComandoTipo.Mensagem;

            Assert.True(ComandosController.EnviarComando(comando));

            var lido = ComandosController.GetComandos().Single(c => c.descricao == "Chamar garçom");
            Assert.Equal("Mesa 4", ((Mensagem)lido.parametro).titulo);
        }

        [Fact]
        public void SistemaOnlineSoComOServidorNoAr()
        {
            Assert.True(ApiManagerController.TestarSistemaOnline());

            using (var fechada = new PortaFechada())
            {
                ControllerBase.SetConfig(new ConfigBriveVo { URL = fechada.Url + "/softauth/api", ClientID = "cliente-loja-1", SecretID = "segredo-loja-1", DeviceID = "PDV-01" });
                Assert.False(ApiManagerController.TestarSistemaOnline());
            }
        }

        [Fact]
        public void CaixaJaAbertoDispositivoNaoVinculado()
        {
            // Code 8 (a register already open): the open is refused with 0, not an exception.
            var caixa = new CaixaRegistro { DataAbertura = DateTime.Now, Turno = "2" };
            long id = ApiManagerController.FinanceiroCaixaAbrir(caixa);
            Assert.Equal(0, ApiManagerController.FinanceiroCaixaAbrir(caixa));
            caixa.IntegracaoId = (int)id;
            ApiManagerController.FinanceiroCaixaFechar(caixa);

            // Code 64 (device not linked to the client): the connection test reports false.
            Assert.False(ApiManagerController.TestWebServiceConnection(new ConfigBriveVo { URL = backOffice.Servidor.Url + "/api", ClientID = "cliente-loja-1", SecretID = "segredo-loja-1", DeviceID = "PDV-99" }));
        }
    }
}

using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Threading.Tasks;
using BackOfficeApi;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Configurations;
using DorvoTia.Lib.Core;
using DorvoTia.Lib.Core.ApiProviders;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Services;
using Mireria.DataManager.Modelo;
using Refit;
using StandInHttp;
using Xunit;

// DorvoTiaClient is one initialised singleton for the process: one stand-in serves every test,
// and the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DorvoTia.Lib.Tests
{
    public sealed class BackOffice : IDisposable
    {
        public BackOffice()
        {
            Servidor = new BackOfficeServer(Portas.Livre());
            Servidor.Start();
        }

        public BackOfficeServer Servidor { get; }

        /// <summary>BRIVEVO_Config as the program stores it, pointing at the stand-in.</summary>
        public string Config(string segredo = "segredo-loja-1", string device = "PDV-01") =>
            "[{\"URL\":\"" + Servidor.Url + "/api?empresa_cnpj=11222333000181\",\"ClientID\":\"cliente-loja-1\",\"SecretID\":\"" + segredo +
            "\",\"DeviceID\":\"" + device + "\",\"Device\":\"" + device + "\",\"EmpresaNome\":\"Restaurante Central\"}]";

        public void Dispose() => Servidor.Dispose();
    }

    /// <summary>The v2 client (stubs/BackOfficeApi in-process) as BriveVoProvider hands it out.</summary>
    public class ClienteV2Tests : IClassFixture<BackOffice>
    {
        private readonly BackOffice backOffice;
        private readonly BriveVoProvider provider;

        public ClienteV2Tests(BackOffice backOffice)
        {
            this.backOffice = backOffice;
            provider = ApiManager.Create().UseProvider<BriveVoProvider>(backOffice.Config(), 30);
        }

        [Fact]
        public void Clientes_todas_as_paginas_convertidos()
        {
            // Page size 2 in the data file: the three customers come on two pages.
            string timestamp = "";
            var clientes = provider.Customers.GetCustomers(ref timestamp);

            Assert.Equal(new[] { 1, 2, 3 }, clientes.Select(c => c.ID).OrderBy(i => i));
            var maria = clientes.Single(c => c.ID == 1);
            Assert.Equal("F", maria.TipoPessoa);
            Assert.Equal("11987654321", maria.Fone);
            Assert.Equal("A", maria.TipoPreco);
            var padaria = clientes.Single(c => c.ID == 2);
            Assert.Equal("J", padaria.TipoPessoa);
            Assert.Equal("BOM PAO LTDA", padaria.RazaoSocial);
            Assert.True(long.Parse(timestamp) > 0);
        }

        [Fact]
        public void Funcionarios_com_usuario_e_funcao()
        {
            string timestamp = "";
            var vendedor = provider.Employees.GetEmployees(ref timestamp).Single();

            Assert.Equal("CARLA", vendedor.Nome);
            Assert.Equal("4321", vendedor.Senha);
            Assert.Equal(7, vendedor.BriveVoUsuarioID);
            Assert.Contains("caixa", vendedor.BriveVoPerfil);
            Assert.True(vendedor.HabilitarGarcom);
        }

        [Fact]
        public void Token_expirado_no_servidor_e_renovado()
        {
            Assert.Equal(3, provider.Groups.GetGroups().Count);

            backOffice.Servidor.ExpirarTokens();
            var grupos = provider.Groups.GetGroups();

            Assert.Equal(3, grupos.Count);
            var adicional = grupos.Single(g => g.Grupo == "LANCHES").Adicionais.Single();
            Assert.Equal("MOLHOS", adicional.grupo_adicional_id);
            Assert.Equal("LANCHES", adicional.grupo_id);
        }

        [Fact]
        public void Autenticacao_recusada()
        {
            var valida = new AuthService(ApiConfiguration.LoadFromJson(backOffice.Config()));
            Assert.NotNull(valida.AuthenticateAsync().GetAwaiter().GetResult());
            Assert.False(valida.TokenExpirado);

            // Wrong secret, and a device not linked to the client (code 64): no token.
            var segredoErrado = new AuthService(ApiConfiguration.LoadFromJson(backOffice.Config(segredo: "errado")));
            Assert.Null(segredoErrado.AuthenticateAsync().GetAwaiter().GetResult());
            var naoVinculado = new AuthService(ApiConfiguration.LoadFromJson(backOffice.Config(device: "PDV-99")));
            Assert.Null(naoVinculado.AuthenticateAsync().GetAwaiter().GetResult());
            Assert.True(naoVinculado.TokenExpirado);
        }
    }
    /// <summary>Paged reads over an API of three pages, one record a page, whose page 2 fails
    /// (no answer) as often as Falhas says.</summary>
    public class LeituraPaginadaTests
    {
        private sealed class TresPaginas : IGroupApi, IRestaurantApi
        {
            public int Falhas;
            public int ChamadasPagina2;

            private Task<ApiResponse<ResponseModel<T>>> Pagina<T>(int? page, T registro) where T : class
            {
                int pagina = page ?? 1;
                if (pagina == 2 && ++ChamadasPagina2 > 20)
                    return Task.FromResult(new ApiResponse<ResponseModel<T>>(new HttpResponseMessage(HttpStatusCode.InternalServerError) { RequestMessage = new HttpRequestMessage() }, null, new RefitSettings()));
                if (pagina == 2 && Falhas-- > 0)
                    throw new HttpRequestException("sem resposta");
                var conteudo = new ResponseModel<T>
                {
                    CurrentPage = pagina,
                    LastPage = 3,
                    NextPageUrl = pagina < 3 ? "/pagina/" + (pagina + 1) : null,
                    Data = new List<T> { registro },
                };
                return Task.FromResult(new ApiResponse<ResponseModel<T>>(new HttpResponseMessage(HttpStatusCode.OK) { RequestMessage = new HttpRequestMessage() }, conteudo, new RefitSettings()));
            }

            public Task<ApiResponse<ResponseModel<Grupo>>> getGroups(int? page = null, int? per_page = null, string nome = null) =>
                Pagina(page, new Grupo { ID = page ?? 1, Grupo = "G" + (page ?? 1) });

            public Task<ApiResponse<ResponseModel<MercadoriaCombo>>> getCombos(int? page = null, int? per_page = null, string produto_id = null) =>
                Pagina(page, new MercadoriaCombo { mercadoria_id = page ?? 1 });
        }

        [Fact]
        public void Grupos_falha_passageira_numa_pagina_le_todas()
        {
            var grupos = new GroupService(new TresPaginas { Falhas = 1 }).GetGroups();

            Assert.Equal(new[] { "G1", "G2", "G3" }, grupos.Select(g => g.Grupo).OrderBy(g => g));
        }

        [Fact]
        public void Combos_falha_passageira_le_todas_e_falha_que_persiste_desiste()
        {
            var combos = new RestaurantService(new TresPaginas { Falhas = 1 }).GetCombos();
            Assert.Equal(new[] { 1, 2, 3 }, combos.Select(c => c.mercadoria_id).OrderBy(i => i));

            // Page 2 never answers: the first try and three retries, then the error reaches the caller.
            var api = new TresPaginas { Falhas = int.MaxValue };
            Assert.ThrowsAny<Exception>(() => new RestaurantService(api).GetCombos());
            Assert.Equal(4, api.ChamadasPagina2);
        }
    }
}

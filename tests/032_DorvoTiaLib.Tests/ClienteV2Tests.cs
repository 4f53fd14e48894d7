using System;
using System.Linq;
using BackOfficeApi;
using DorvoTia.Lib.Configurations;
using DorvoTia.Lib.Core;
using DorvoTia.Lib.Core.ApiProviders;
using DorvoTia.Lib.Services;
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
}

using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;
using QuadeRix.Api.Models.QuadeRixModels.CategoryManagement;
using QuadeRix.Api.Models.QuadeRixModels.ProductManagement;
using Xunit;
using Categoria = QuadeRix.Api.Models.QuadeRixModels.CategoryManagement.Menu.CategoryModel;

namespace QuadeRix.Api.Tests
{
    public class CardapioTests : ComServidor
    {
        [Fact]
        public void MenuAndCulinaryAreRead()
        {
            var menu = Dados<JArray>(Controller.GetMenu());
            Assert.Equal(new[] { "Pizzas", "Bebidas" }, menu.Select(c => (string)c["nome"]));
            Assert.Equal("Pizza Calabresa", (string)menu[0]["produtos"][0]["nome"]);

            Assert.Contains("Pizzaria", Dados<JArray>(Controller.GetCulinary()).Select(c => (string)c["nome"]));
        }

        [Fact]
        public void CategoryCreateUpdateAndStatus()
        {
            Assert.True(Controller.SetNewCategory(new CategoryModel { name = "Sobremesas", status = 1 }).Success);
            var nova = Dados<List<Categoria>>(Controller.GetCategories()).Single(c => c.nome == "Sobremesas");
            Assert.Equal(1, nova.ativo);

            Assert.True(Controller.SetUpdateCategoryById(nova.id_categoria, new CategoryModel { id = nova.id_categoria, name = "Doces", status = 1 }).Success);
            Assert.Equal("Doces", Dados<Categoria>(Controller.GetCategoryById(nova.id_categoria)).nome);

            Assert.True(Controller.SetStatusCategoryById(nova.id_categoria, 0).Success);
            Assert.Equal(0, Dados<Categoria>(Controller.GetCategoryById(nova.id_categoria)).ativo);
        }

        [Fact]
        public void OptionFromJsonTextCreateUpdateAndStatus()
        {
            Assert.True(Controller.SetNewOption(1, "{\"codigo_opcao\":\"P\",\"nome\":\"Pequena\",\"status\":1}").Success);
            var nova = Dados<List<OptionModel>>(Controller.GetOptions(1)).Single(o => o.nome == "Pequena");

            Assert.True(Controller.SetUpdateOptionById(1, nova.id_opcao, "{\"codigo_opcao\":\"B\",\"nome\":\"Broto\",\"status\":1}").Success);
            Assert.Equal("Broto", Dados<OptionModel>(Controller.GetOptionById(nova.id_opcao)).nome);

            Assert.True(Controller.SetStatusOptionById(nova.id_opcao, 0).Success);
            Assert.Equal(0, Dados<OptionModel>(Controller.GetOptionById(nova.id_opcao)).status);
        }

        [Fact]
        public void ProductCreateUpdateAndStatus()
        {
            Assert.Equal(new[] { "PZ01" }, Dados<List<ProductModel>>(Controller.GetProdutos(1)).Select(p => p.codigo_produto));

            Assert.True(Controller.SetNewProduct(2, new ProductModel { codigo_produto = "BB02", nome = "Suco", status = 1, price = 9.5m }).Success);
            var novo = Dados<List<ProductModel>>(Controller.GetProdutos(2)).Single(p => p.codigo_produto == "BB02");
            Assert.Equal("Bebidas", novo.categoria);

            novo.nome = "Suco de Laranja";
            Assert.True(Controller.SetUpdateProductById(2, novo.id_produto, novo).Success);
            Assert.Equal("Suco de Laranja", Dados<ProductModel>(Controller.GetProdutoById(novo.id_produto)).nome);

            Assert.True(Controller.SetStatusProductById(novo.id_produto, 0).Success);
            Assert.Equal(0, Dados<ProductModel>(Controller.GetProdutoById(novo.id_produto)).status);
        }

        [Fact]
        public void AdditionalCreateUpdateAndRemove()
        {
            Assert.True(Controller.SetNewAdditional(1, new AdditionalModel { nome = "Molhos", selecao = "multipla", limite = 2, opcoes = new List<OptionModel>() }).Success);
            Assert.Equal(new[] { "Bordas", "Extras", "Molhos" }, Dados<List<AdditionalModel>>(Controller.GetAdditionalByCategory(1)).Select(a => a.nome));
            int idTipo = (int)Dados<JArray>(Controller.GetAdditional()).Single(a => (string)a["nome"] == "Molhos")["id_tipo"];

            Assert.True(Controller.SetUpdateAdditionalByType(1, idTipo, new AdditionalModel { nome = "Molhos da casa", limite = 3 }).Success);
            Assert.Equal("Molhos da casa", Dados<AdditionalModel>(Controller.GetAdditionalByType(idTipo)).nome);

            Assert.True(Controller.RemoveAdditional(1, idTipo).Success);
            Assert.False(Controller.GetAdditionalByType(idTipo).Success);
            Assert.Equal(2, Dados<JArray>(Controller.GetAdditional()).Count);

            // idTipo 0 removes every type of the category.
            Assert.True(Controller.RemoveAdditional(1, 0).Success);
            Assert.Empty(Dados<JArray>(Controller.GetAdditionalByCategory(1)));
        }
    }
}

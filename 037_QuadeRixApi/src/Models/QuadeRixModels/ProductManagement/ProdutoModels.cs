/*
 * Menu data shapes that the product and additional write calls send as JSON bodies. A product and
 * an additional group each carry a list of options, and one option type serves both. The classes
 * hold no logic, and their property names are the JSON keys, so renaming one changes what the
 * server receives.
 */
using System.Collections.Generic;

namespace QuadeRix.Api.Models.QuadeRixModels.ProductManagement
{
    public class AdditionalModel
    {
        public string nome { set; get; }
        public string selecao { set; get; }
        public int limite { set; get; }
        public List<OptionModel> opcoes { set; get; }
    }
    public class OptionModel
    {
        public int id_preco { set; get; }
        public string codigo { set; get; }
        public int id_opcao { set; get; }
        public string codigo_opcao { set; get; }
        public string nome { set; get; }
        public double preco { set; get; }
        public double valor { set; get; }
        public object valor2 { set; get; }
        public double valorAtual { set; get; }
        public int status { set; get; }
    }
    public class ProductModel
    {
        public int id_produto { set; get; }
        public string codigo_produto { get; set; }
        public string nome { set; get; }
        public string descricao { set; get; }
        public int status { set; get; }
        public List<OptionModel> opcoes { set; get; }
        public string categoria { set; get; }
        public bool IsOption { set; get; }
        public decimal price { get; set; }
    }
}

using IntegracaoBriveVo.API.Models.BriveVo.API;
using System.Collections.Generic;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Product combos (api/restaurantes/produto-combo) and their items.</summary>
    public class ProdutoCombo : ModeloBase<ProdutoComboData> { }

    public class ProdutoComboData
    {
        public string id { get; set; }
        public string produto_id { get; set; }
        public string descricao { get; set; }
        public string tipo_calculo_preco { get; set; }
        public string habilitar_pizza { get; set; }
        public string ordem { get; set; }
        public string quantidade_minima { get; set; }
        public string quantidade_maxima { get; set; }
        public List<ProdutoComboItem> itens { get; set; } = new List<ProdutoComboItem>();
    }

    public class ProdutoComboItem
    {
        public string id { get; set; }
        public string produto_combo_id { get; set; }
        public string produto_id { get; set; }
        public string preco_venda { get; set; }
        public string quantidade { get; set; }
        public string codigo_pdv { get; set; }
    }
}

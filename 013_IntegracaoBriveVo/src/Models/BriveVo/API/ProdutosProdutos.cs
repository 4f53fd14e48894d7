using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Models.Especifico;
using System.Collections.Generic;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Products sent to api/produtos/produtos (Add/Edit).</summary>
    public class ProdutosProdutos : ModeloBase<ProdutosProdutosData> { }

    /// <summary>Products read from api/produtos/produtos (one row per product or grade SKU).</summary>
    public class ProdutosProdutosGet : ModeloBase<ProdutosProdutosDataGet> { }

    public class ProdutosProdutosData
    {
        public int id { get; set; }
        public string produto_id { get; set; }
        public string nome { get; set; }
        public string grupo_id { get; set; }
        public string codigo_barras { get; set; }
        public string codigo_nfe { get; set; }
        public string unidade_medida { get; set; }
        public string preco_venda { get; set; }
        public string preco_compra { get; set; }
        public string estoque { get; set; }
        public string ncm { get; set; }
        public string cest { get; set; }
    }

    public class ProdutosProdutosDataGet
    {
        public int id { get; set; }
        public string produto_id { get; set; }
        public string nome { get; set; }
        public string nome_original { get; set; }
        public string grupo_id { get; set; }
        public string fabricante { get; set; }
        public string codigo_barras { get; set; }
        public string codigo_barras_grade { get; set; }
        public string codigo_nfe { get; set; }
        public string sku_atributo { get; set; }
        public string estoque { get; set; }
        public string unidade_medida { get; set; }
        public string percentual_comissao_produto { get; set; }
        public string preco_venda { get; set; }
        public string preco_compra { get; set; }
        public string preco_a { get; set; }
        public string preco_b { get; set; }
        public string preco_c { get; set; }
        public string preco_a_partir_de { get; set; }
        public string promocao_preco { get; set; }
        public string promocao_validade { get; set; }
        public string promocao_quantidade { get; set; }
        public string tributos_estaduais { get; set; }
        public string tributos_federais { get; set; }
        public string tributos_municipais { get; set; }
        public string ncm { get; set; }
        public string cest { get; set; }
        public string codigo_beneficio_fiscal { get; set; }
        public string origem { get; set; }
        public bool vender { get; set; }
        public string servico { get; set; }
        public string item_lista_servico { get; set; }
        public string perguntar_adicionais { get; set; }
        public string self_service { get; set; }
        public string taxa_adicional_delivery { get; set; }
        public string cobrar_taxa_entrega { get; set; }
        public string nao_enviar_comanda { get; set; }
        public string cobrar_taxa_servico { get; set; }
        public string agrupar_impressao_item_combo { get; set; }
        public string habilitar_acompanhamento { get; set; }
        public string tipo_combo { get; set; }
        public string tipo_faturamento { get; set; }
        public int taxa_entrega { get; set; }
        public int balanca_tara { get; set; }
        public int kds_tempo_preparo { get; set; }
        /// <summary>Price table rows ({descricao, preco}) kept as read; 004 picks A, B and C.</summary>
        public dynamic tabela_precos { get; set; }
        public ProdutoEspecifico especifico { get; set; }
        public List<ProdutosProdutosDataVinculoFiscalGet> vinculo_fiscal { get; set; }
    }

    /// <summary>The fiscal link of a product: the id of a row of api/produtos/vinculosfiscais.</summary>
    public class ProdutosProdutosDataVinculoFiscalGet
    {
        public long vinculo_id { get; set; }
    }

    /// <summary>A fiscal link (api/produtos/vinculosfiscais): CFOP, CST/CSOSN, ICMS, PIS, COFINS, ISS.</summary>
    public class ProdutosProdutosDataVinculoFiscal
    {
        public long id { get; set; }
        public string modelo { get; set; }
        public string tipo_vinculo { get; set; }
        public int cfop_nfce_saida { get; set; }
        public string cst_csosn { get; set; }
        public int icms_modalidade_base { get; set; }
        public string icms_normal_aliquota { get; set; }
        public string icms_reducao { get; set; }
        public string servico_iss_saida { get; set; }
        public string pis_saida { get; set; }
        public string pis_saida_aliquota { get; set; }
        public string cofins_saida { get; set; }
        public string cofins_saida_aliquota { get; set; }
    }
}

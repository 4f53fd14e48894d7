/*
 * Shapes a paged list of ProdutoPromocao rows, each carrying its header fields and an itens list
 * of ProdutoPromocaoItens. Apart from the int ids, every value is a string, including the dates,
 * segunda through domingo and the quantities, so callers must parse them before using them as
 * numbers or dates.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class ProdutoPromocao : ModeloBase<ProdutoPromocaoData> { }

    public class ProdutoPromocaoData
    {
        public int id { get; set; }
        public string descricao { get; set; }
        public string data_hora_inicio { get; set; }
        public string data_hora_fim { get; set; }
        public string ativa { get; set; }
        public string segunda { get; set; }
        public string terca { get; set; }
        public string quarta { get; set; }
        public string quinta { get; set; }
        public string sexta { get; set; }
        public string sabado { get; set; }
        public string domingo { get; set; }
        public string hora_inicio { get; set; }
        public string hora_fim { get; set; }
        public string created_at { get; set; }
        public string updated_at { get; set; }
        public string deleted_at { get; set; }
        public string status { get; set; }

        /// <summary>
        /// Not initialised here, so itens is null until a value is assigned; check it before
        /// iterating.
        /// </summary>
        public List<ProdutoPromocaoItens> itens { get; set; }
    }
    public class ProdutoPromocaoItens
    {
        public int id { get; set; }
        public string produto_id { get; set; }
        public string produto_empresa_grade_id { get; set; }
        /// <summary>
        /// promocao_id is a string even though ProdutoPromocaoData.id is an int, so matching items
        /// to their promotion needs a conversion.
        /// </summary>
        public string promocao_id { get; set; }
        public string percentual_promocao { get; set; }
        public string tipo_promocao { get; set; }
        public string quantidade { get; set; }
        public string quantidade_bonificada { get; set; }
        public string valor_promocional_unidade { get; set; }
        public string descricao_promocional_quantidade { get; set; }
    }

}

using IntegracaoBriveVo.API.Models.BriveVo.API;
using System.Collections.Generic;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Product groups (api/produtos/grupos), with their notes and add-on groups.</summary>
    public class ProdutosGrupos : ModeloBase<ProdutosGruposData> { }

    public class ProdutosGruposData
    {
        public int id { get; set; }
        public string nome { get; set; }
        public List<ProdutosGruposObservacao> observacoes { get; set; } = new List<ProdutosGruposObservacao>();
        public List<ProdutosGruposAdicional> adicionais { get; set; } = new List<ProdutosGruposAdicional>();
    }

    public class ProdutosGruposObservacao
    {
        public int id { get; set; }
        public string descricao { get; set; }
    }

    public class ProdutosGruposAdicional
    {
        public string grupo_adicional_id { get; set; }
        public string quantidade_limite { get; set; }
        public string ordem { get; set; }
    }
}

/*
 * Describes a paged list linking a produto_id to a restaurante_setor_id; its timestamps are
 * non-nullable DateTime, unlike the string dates used in most other models.
 */
using System;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class ProdutoSetorImpressao : ModeloBase<ProdutoSetorImpressaoData> { }
    public class ProdutoSetorImpressaoData
    {
        public int id {get;set;}

	public int produto_id {get;set;}

	public string restaurante_setor_id {get;set;}

	public DateTime created_at {get;set;}

	public DateTime updated_at {get;set;}

        public int empresa_id { get;set;}
    }
}

/*
 * Models a paged list of IndicadorData rows through ModeloBase; each row mixes int ids, a Decimal
 * comissao and text fields, with desativado held as a string rather than a bool.
 */
using System;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Indicador : ModeloBase<IndicadorData> { }

    public class IndicadorData
    {
        public int id {get;set;}

	public int empresa_id {get;set;}

	public string pessoa {get;set;}

	public string cpf_cnpj {get;set;}

	public string inscricao_estadual {get;set;}

	public string inscricao_municipal {get;set;}

	public string nome {get;set;}

	public string razao_social {get;set;}

	public  Decimal comissao {get;set;}

	public string desativado {get;set;}

        public string observacao { get; set; }
    }
}

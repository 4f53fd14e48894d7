/*
 * Tax linkage row returned by the linkage API and collected page by page in VinculoFiscalService.
 * No property has a JSON attribute, so every property name must equal its JSON key exactly. The
 * cfop, modalidade, ipi and especifico fields are int, while rates, reductions, values and most
 * codes are kept as unparsed strings.
 */
namespace DorvoTia.Lib.Models
{
    public class VinculoFiscalApiModel
    {
        /// <summary>
        /// id and vinculo_fiscal_id are separate long values. The service does not deduplicate rows
        /// by either one, so a row that repeats across pages stays in the list twice.
        /// </summary>
        public long id { get; set; }
        public long vinculo_fiscal_id { get; set; }
        public string grupo { get; set; }
        /// <summary>
        /// The int fields cannot take a JSON null; Newtonsoft throws on null or on non-numeric text
        /// for them, while the string fields accept numbers, text or null.
        /// </summary>
        public int cfop_nfe_entrada { get; set; }
        public int cfop_nfce_saida { get; set; }
        public int cfop_nfe_saida { get; set; }
        public int cfop_nfce_entrada { get; set; }
        public string natureza { get; set; }
        public string uf_origem { get; set; }
        public string uf_destino { get; set; }
        public string cst_csosn { get; set; }
        public int icms_modalidade_base { get; set; }
        public string icms_acrescimo { get; set; }
        public string icms_st_aliquota { get; set; }
        public string icms_reducao { get; set; }
        public int icms_st_modalidade_base { get; set; }
        public string icms_st_mva { get; set; }
        public string icms_st_reducao { get; set; }
        public int ipi_saida { get; set; }
        public int ipi_saida_enquadramento { get; set; }
        /// <summary>
        /// Rates such as pis_saida_aliquota stay strings, so callers parse them and choose the
        /// number format themselves.
        /// </summary>
        public string pis_saida { get; set; }
        public string pis_saida_aliquota { get; set; }
        public string cofins_saida { get; set; }
        public string cofins_saida_aliquota { get; set; }
        public string icms_valor_pauta { get; set; }
        public int ipi_entrada { get; set; }
        public string ipi_entrada_aliquota { get; set; }
        public int ipi_entrada_enquadramento { get; set; }
        public string pis_entrada { get; set; }
        public string pis_entrada_aliquota { get; set; }
        public string cofins_entrada { get; set; }
        public string cofins_entrada_aliquota { get; set; }
        public int especifico { get; set; }
        public string icms_saida_origem { get; set; }
        public string icms_percentual_diferimento { get; set; }
        public string nfce_aliquota { get; set; }
        public string regime_tributario { get; set; }
        public string modelo { get; set; }
        public string icms_normal_aliquota { get; set; }
        public string icms_motivo_desoneracao { get; set; }
        public string icms_valor_desoneracao { get; set; }
        public string servico_iss_saida { get; set; }
        public string servico_csll_saida { get; set; }
        public string servico_inss_saida { get; set; }
        public string servico_ir_saida { get; set; }
        public string nome_vinculo { get; set; }
        public string indicador_finalidade { get; set; }
        public string tipo_item { get; set; }
        public string tipo_vinculo { get; set; }
        public string tributos_municipais { get; set; }
        public string tributos_estaduais { get; set; }
        public string tributos_federais { get; set; }
        /// <summary>
        /// habilitar_grade is a string rather than a bool, so its content has to be compared as
        /// text.
        /// </summary>
        public string habilitar_grade { get; set; }
        public string aliquota_credito { get; set; }
        public string nfe_natureza_operacao_texto_saida { get; set; }
        public string nfce_natureza_operacao_texto_saida { get; set; }
    }
}

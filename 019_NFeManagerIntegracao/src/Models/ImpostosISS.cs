/*
 * Holds the ISSQN data of one item as a plain set of properties, with no logic. Every property
 * carries a CamposDoLayout attribute with group "U", the field code it matches and "3.10". The
 * value-type properties default to 0, while the nullable ones stay null until they are assigned.
 */
using NFeManager.Integracao.Models.Attributes;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    public class ImpostosISS
    {
        [CamposDoLayout("U", "vBC", "3.10")]
        public decimal BaseISS { get; set; }
        [CamposDoLayout("U", "vAliq", "3.10")]
        public decimal AliquotaISS { get; set; }
        [CamposDoLayout("U", "vISSQN", "3.10")]
        public decimal ValorISS { get; set; }
        [CamposDoLayout("U", "cMunFG", "3.10")]
        public string CodigoMunicipioFatoGerador { get; set; }
        [CamposDoLayout("U", "cListServ", "3.10")]
        public string ItemListaServico { get; set; }
        /// <summary>
        /// From here to vISSRet the amounts are nullable, so an unset deduction or retention stays
        /// null and is not read as 0.
        /// </summary>
        [CamposDoLayout("U", "vDeducao", "3.10")]
        public decimal? ValorDeducaoBaseISS { get; set; }
        [CamposDoLayout("U", "vOutro", "3.10")]
        public decimal? ValorOutrasRetencoes { get; set; }
        [CamposDoLayout("U", "vDescIncond", "3.10")]
        public decimal? ValorDescontoIncondicionado { get; set; }
        [CamposDoLayout("U", "vDescCond", "3.10")]
        public decimal? ValorDescontoCondicionado { get; set; }
        [CamposDoLayout("U", "vISSRet", "3.10")]
        public decimal? ValorRetencaoISS { get; set; }
        [CamposDoLayout("U", "indISS", "3.10")]
        public enumImpostoISSExigibilidade IndicadorExigibilidade { get; set; }
        [CamposDoLayout("U", "cServico", "3.10")]
        public string CodigoServicoPrestado { get; set; }
        [CamposDoLayout("U", "cMun", "3.10")]
        public string CodigoMunicipioIncidenciaImposto { get; set; }
        /// <summary>
        /// Unlike the string municipality codes, the country code is a short, so any leading zeros
        /// are not kept.
        /// </summary>
        [CamposDoLayout("U", "cPais", "3.10")]
        public short CodigoPaisServidoPrestado { get; set; }
        [CamposDoLayout("U", "nProcesso", "3.10")]
        public string NumeroProcessoJudicialExibilidadeSuspensa { get; set; }
        [CamposDoLayout("U", "indIncentivo", "3.10")]
        public enumSimNao IndicadorIncentivoFiscal { get; set; }
    }
}

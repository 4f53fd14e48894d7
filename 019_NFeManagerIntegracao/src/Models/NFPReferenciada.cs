using NFeManager.Integracao.Models.Attributes;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// Reference to an earlier producer invoice in group BA. It shares its field codes with
    /// NFReferenciada, so the two are told apart by type, not by attribute.
    /// </summary>
    public class NFPReferenciada
    {
        /// <summary>
        /// Código UF ibge
        /// </summary>
        [CamposDoLayout("BA", "cUF", "3.10")]
        public enumCodigoUFs UF { get; set; }
        /// <summary>
        /// Ano e Mês de emissão da NF-e:
        /// </summary>
        [CamposDoLayout("BA", "AAMM", "3.10")]
        public string AnoMesEmissao { get; set; }
        /// <summary>
        /// Conteúdo do campo preenchido com zeros se operação com
        /// Produtor Rural (PF)
        /// </summary>
        [CamposDoLayout("BA", "CNPJ", "3.10")]
        //12a. Edição Confaz/Sefaz
        public string CPF_CNPJEmitente { get; set; }
        /// <summary>
        /// Conteúdo do campo CPF do produtor rural (PF) Somente preenchido
        /// na operação com produtor rural (PF) ZERO ou
        /// Somente preenchido se não preencher o CNPJ
        /// </summary>
        [CamposDoLayout("BA", "CPF", "3.10")]
        public string CPFEmitente { get; set; }
        /// <summary>
        /// IE do emitente da NFP referenciada
        /// </summary>
        [CamposDoLayout("BA", "IE", "3.10")]
        public string IEEmitente { get; set; }
        /// <summary>
        /// Modelo do documento fiscal
        ///01 - Modelo 01 e 1A
        /// </summary>
        [CamposDoLayout("BA", "mod", "3.10")]
        //12a. Edição Confaz/Sefaz
        public string ModeloDocumento { get; set; }
        /// <summary>
        /// Série do Documento Fiscal
        /// str3 ou 
        /// No caso de NFP informar ZERO
        /// </summary>
        [CamposDoLayout("BA", "serie", "3.10")]
        //12a. Edição Confaz/Sefaz
        public string SerieDocumento { get; set; }
        /// <summary>
        /// Número do Documento Fiscal
        /// n 
        /// </summary>
        [CamposDoLayout("BA", "nNF", "3.10")]
        //12a. Edição Confaz/Sefaz
        public string NumeroDocumento { get; set; }
        /// <summary>
        /// Chave de acesso da CT-e referenciada - (O direcionamento da validação para esse grupo da NF-e.
        /// Na transmissão, não será validado o grupo retCTe)
        /// </summary>
        [CamposDoLayout("BA", "retCTe", "3.10")]
        public string ChaveReferenciadaCTe { get; set; }
    }
}

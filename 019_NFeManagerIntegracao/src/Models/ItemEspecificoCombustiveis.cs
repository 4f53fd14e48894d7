namespace NFeManager.Integracao.Models
{
    using System.Collections.Generic;
    using Attributes;
    using Enums;

    /// <summary>
    /// Este Grupo se destina a venda de combustíveis derivados de petróleo (alterado NT 2009.001)
    /// </summary>
    public class ItemEspecificoCombustiveis
    {
        /// <summary>
        /// Código de produto de acordo com tabela da ANP.
        /// Código único de produtos e serviços.
        /// </summary>
        [CamposDoLayout("LA", "cProdANP", "3.10")] public string CodigoProdutoANP { get; set; }

        /// <summary>
        /// Percentual do GLP derivado de petróleo no Gás Natural, conforme especificação vigente.
        ///
        /// Este percentual pode ser maior que 13% (com carater temporario fica, maximo por nota de 20%)
        /// </summary>
        [CamposDoLayout("LA", "pMixGN", "3.10")]
        public decimal? PercentualGasNatural { get; set; }

        /// <summary>
        /// Descrição do produto conforme ANP
        /// </summary>
        [CamposDoLayout("LA", "descANP", "4.00")] public string DescricaoProdutoANP { get; set; }

        /// <summary>
        /// Percentual do GLP derivado do petróleo no Gas Natural (GLGNn+GNi)
        /// </summary>
        [CamposDoLayout("LA", "pGLP", "4.00")] public decimal? PercentualGLP { get; set; }

        /// <summary>
        /// Percentual de Gas Natural Nacional - GLGNn
        /// </summary>
        [CamposDoLayout("LA", "pGNn", "4.00")] public decimal? PercentualGLPNacional { get; set; }

        /// <summary>
        /// Percentual de Gás Natural Importado - GLGNi
        /// </summary>
        [CamposDoLayout("LA", "pGNi", "4.00")] public decimal? PercentualGLPInternacional { get; set; }

        /// <summary>
        /// Valor de Partida
        /// </summary>
        [CamposDoLayout("LA", "vPart", "4.00")]
        public decimal? ValorPartida { get; set; }

        /// <summary>
        /// Código de autorização / registro do CODIF
        /// </summary>
        [CamposDoLayout("LA", "CODIF", "3.10")] public string CodigoCODIF { get; set; }

        /// <summary>
        /// Quantidade de combustivel faturada a temperatura ambiente (4 casas decimais).
        /// </summary>
        [CamposDoLayout("LA", "qTemp", "3.10")] public decimal? QuantidadeCombustivelTemperaturaAmbiente { get; set; }

        /// <summary>
        /// Sigla da UF de Consumo
        /// </summary>
        [CamposDoLayout("LA", "UFCons", "3.10")] public enumCodigoUFs UFConsumo { get; set; }
        #region Informações da CIDE

        /// <summary>
        /// BC da CIDE
        /// </summary>
        [CamposDoLayout("LA", "qBCProd", "3.10")] public decimal? CIDEBaseCalculo { get; set; }

        /// <summary>
        /// Valor da alíquota da CIDE
        /// </summary>
        [CamposDoLayout("LA", "vAliqProd", "3.10")] public decimal? CIDEALiquota { get; set; }

        /// <summary>
        /// Valor da CIDE
        /// </summary>
        [CamposDoLayout("LA", "vCIDE", "3.10")] public decimal? CIDEValor { get; set; }
        #endregion

        #region Informações dos Encerrantes

        /// <summary>
        /// Número de identificação do bico utilizado no abastecimento
        /// </summary>
        [CamposDoLayout("LA", "nBico", "3.10")] public int? EncerranteNumeroBico { get; set; }

        /// <summary>
        /// Número de identificação da bomba ao qual o bico está
        /// interligado
        /// </summary>
        [CamposDoLayout("LA", "nBomba", "3.10")] public int? EncerranteNumeroBomba { get; set; }

        /// <summary>
        /// Número de identificação do tanque ao qual o bico está
        /// interligado
        /// </summary>
        [CamposDoLayout("LA", "nTanque", "3.10")] public int? EncerranteNumeroTanque { get; set; }

        /// <summary>
        /// Valor do Encerrante no Início do abastecimento
        /// </summary>
        [CamposDoLayout("LA", "vEncIni", "3.10")] public decimal? EncerranteNumeroInicial { get; set; }

        /// <summary>
        /// Valor do Encerrante no Final do abastecimento
        /// </summary>
        [CamposDoLayout("LA", "vEncFin", "3.10")] public decimal? EncerranteNumeroFinal { get; set; }

        #endregion

        /// <summary>
        /// Percentual de informações relativas ao Biodiesel
        /// </summary>
        [CamposDoLayout("LA", "pBio", "4.00")] public decimal? PercentualMisturaBiodiesel { get; set; }

        /// <summary>
        /// 4.00
        /// </summary>
        public List<CombustivelOrigComb> OrigemCombustivel { get; set; }
    }

    /// <summary>
    /// 4.00
    /// </summary>
    public class CombustivelOrigComb
    {
        /// <summary>
        /// One origin entry of the fuel; a single item can list several entries in
        /// OrigemCombustivel.
        /// </summary>
        [CamposDoLayout("LA", "indImport", "4.00")] public enumIndicadorImportacao IndicadorImportacao { get; set; }
        /// <summary>
        /// State of origin for this share of the fuel, as a UF code enum.
        /// </summary>
        [CamposDoLayout("LA", "cUFOrig", "4.00")] public enumCodigoUFs cUFOrigem { get; set; }
        /// <summary>
        /// Share of the fuel coming from that state. It is nullable, so an entry without a
        /// percentage stays distinguishable from one with zero.
        /// </summary>
        [CamposDoLayout("LA", "pOrig", "4.00")] public decimal? PercentualOrigemUF { get; set; }
    }
}

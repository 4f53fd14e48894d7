using System;
using System.Collections.Generic;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>ICMSTot: the ICMS totals of the note.</summary>
    public class TotalICMS
    {
        public decimal BaseICMS { get; set; }
        public decimal ValorICMS { get; set; }
        public decimal ValorICMSDesonerado { get; set; }
        public decimal BaseICMSST { get; set; }
        public decimal ValorICMSST { get; set; }
        public decimal FCP_Valor { get; set; }
        public decimal FCPST_Valor { get; set; }
        public decimal FCPRetidoST_Valor { get; set; }
        public decimal MonoCombQuantidadeTributada { get; set; }
        public decimal MonoCombValorICMS { get; set; }
        public decimal MonoCombQuantidadeTributadaRetencao { get; set; }
        public decimal MonoCombValorICMSRetencao { get; set; }
        public decimal MonoCombQuantidadeTributadaRetido { get; set; }
        public decimal MonoCombValorICMSRetido { get; set; }
        public decimal ValorProdutos { get; set; }
        /// <summary>The products total the DANFE NFC-e (018) prints when set; not written to the XML.</summary>
        public decimal ValorProdutosImpressaoNFCe { get; set; }
        public decimal ValorFrete { get; set; }
        public decimal ValorSeguro { get; set; }
        public decimal ValorDesconto { get; set; }
        public decimal ValorII { get; set; }
        public decimal ValorIPI { get; set; }
        public decimal ValorIPIDevolvido { get; set; }
        public decimal ValorPIS { get; set; }
        public decimal ValorCOFINS { get; set; }
        public decimal ValorOutrasDespesas { get; set; }
        public decimal Difal_ValorFCP_UFDestino { get; set; }
        public decimal Difal_ValorICMS_UFDestino { get; set; }
        public decimal Difal_ValorICMS_UFOrigem { get; set; }
        public decimal ValorAproximadoTributos { get; set; }
        public decimal ValorTotalNFe { get; set; }
    }

    /// <summary>ISSQNtot: the service (ISS) totals of the note.</summary>
    public class TotalISS
    {
        public decimal ValorServicos { get; set; }
        public DateTime DataPrestacaoServico { get; set; }
        public decimal? BaseISS { get; set; }
        public decimal? ValorISS { get; set; }
        public decimal? ValorPISSobreServicos { get; set; }
        public decimal? ValorCOFINSSobreServicos { get; set; }
        public decimal? ValorDeducao { get; set; }
        public decimal? ValorOutrasRetencoes { get; set; }
        public decimal? ValorDescontoIncondicionado { get; set; }
        public decimal? ValorDescontoCondicionado { get; set; }
        public decimal? ValorRetencaoISS { get; set; }
        public enumRegimeEspecialTributacao? CodigoRegimeEspecialTributacao { get; set; }
    }

    /// <summary>retTrib: withheld taxes.</summary>
    public class TotalRetTrib
    {
        public decimal? vRetPIS { get; set; }
        public decimal? vRetCOFINS { get; set; }
        public decimal? vRetCSLL { get; set; }
        public decimal? vBCIRRF { get; set; }
        public decimal? vIRRF { get; set; }
        public decimal? vBCRetPrev { get; set; }
        public decimal? vRetPrev { get; set; }
    }

    /// <summary>transp: freight.</summary>
    public class Transporte
    {
        public enumModalidadeFrete ModalidadeFrete { get; set; }
        public string CPF_CNPJ { get; set; }
        public string RazaoSocial_Nome { get; set; }
        public string InscricaoEstadual { get; set; }
        public string Endereco { get; set; }
        public string Cidade { get; set; }
        public enumCodigoUFs? UF { get; set; }
        public TransporteRetencao Retencao { get; set; }
        public TransporteVeiculo Veiculo { get; set; }
        public List<TransporteVolumes> Volumes { get; set; }
    }

    /// <summary>cobr/fat: the invoice.</summary>
    public class CobrancaFatura
    {
        public string NumeroFatura { get; set; }
        public decimal? ValorOriginalFatura { get; set; }
        public decimal? ValorDesconto { get; set; }
        public decimal? ValorLiquidoFatura { get; set; }
    }

    /// <summary>cobr/dup: one instalment.</summary>
    public class CobrancaDuplicata
    {
        public string NumeroDuplicata { get; set; }
        public DateTime DataVencimento { get; set; }
        public decimal? ValorDuplicata { get; set; }
        public enumFormaPagamento? TipoPagamento { get; set; }
    }

    /// <summary>pag/detPag: one payment.</summary>
    public class FormasPagamento
    {
        public enumFormaPagamento FormaPagamento { get; set; }
        public decimal ValorPagamento { get; set; }
        public enumIndicadorFormaPagamento? IndicadorPagamento { get; set; }
        public string DescricaoPagamento { get; set; }
        public enumTipoIntegracao Cartao_TipoIntegracao { get; set; }
        public string Cartao_CNPJ { get; set; }
        public enumCartaoBandeira Cartao_Bandeira { get; set; }
        public string Cartao_NumAutorizacao { get; set; }
        public string FormaPagamentoParaImpressaoNFCe { get; set; }
        public decimal ValorPagamentoParaImpressaoNFCe { get; set; }
    }

    /// <summary>refECF: a referenced fiscal-printer coupon.</summary>
    public class ECFReferenciada
    {
        public string NumeroDaECF { get; set; }
        public string NumeroDoCOO { get; set; }
    }

    /// <summary>infIntermed: the intermediary platform of the sale.</summary>
    public class InfIntermed
    {
        public string CNPJ { get; set; }
        public string idCadIntTran { get; set; }
    }

    /// <summary>rastro: batch data of a traceable product.</summary>
    public class Rastreavel
    {
        public string NumeroLote { get; set; }
        public decimal QuantidadeProdutoNoLote { get; set; }
        public DateTime DataFabricacao { get; set; }
        public DateTime DataValidade { get; set; }
        public string CodigoAgregacao { get; set; }
    }
}

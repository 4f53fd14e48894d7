using System.Collections.Generic;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>One product or service line of the note (det): prod data, taxes and the specific groups.</summary>
    public class Itens
    {
        public enumTipoItem TipoItem_ProdutoOuServico { get; set; }
        public string CodigoProdutoOuServico { get; set; }
        public string cEAN { get; set; }
        public string cEANTributavel { get; set; }
        public string DescricaoProdutoOuServico { get; set; }
        public string NCM { get; set; }
        public string CEST { get; set; }
        public int CFOP { get; set; }
        public string UnidadeComercial { get; set; }
        public decimal QuantidadeComercial { get; set; }
        public decimal ValorUnitarioComercial { get; set; }
        public decimal ValorTotalBruto { get; set; }
        public string UnidadeTributavel { get; set; }
        public decimal QuantidadeTributavel { get; set; }
        public decimal ValorUnitarioTributavel { get; set; }
        public decimal? ValorTotalTributos { get; set; }
        public decimal? ValorFrete { get; set; }
        public decimal? ValorSeguro { get; set; }
        public decimal? ValorDesconto { get; set; }
        public decimal? ValorOutrasDespesas { get; set; }
        public string InformacoesAdicionais { get; set; }
        public ImpostosICMS ICMS { get; set; }
        public ImpostosIPI IPI { get; set; }
        public ImpostosPIS PIS { get; set; }
        public ImpostosCOFINS COFINS { get; set; }
        public ImpostosISS ISS { get; set; }
        public ImpostosImportacao IImportacao { get; set; }
        public ImpostosDevolucao IDevolucao { get; set; }
        public ImpostosDIFAL DIFAL { get; set; }
        public enumItemEspecifico? ItemEspecifico { get; set; }
        public List<ItemEspecificoMedicamentos> ItemEspecificoMedicamento { get; set; }
        public string CNPJFabricante { get; set; }
        public string CodigoBeneficioFiscal { get; set; }
        public List<DecImp> DeclaracaoImportacao { get; set; }
        public List<DecExp> DeclaracaoExportacao { get; set; }
        public string ExIPI { get; set; }
        public List<ItemEspecificoArmamentos> ItemEspecificoArma { get; set; }
        public ItemEspecificoCombustiveis ItemEspecificoCombustivel { get; set; }
        public ItemEspecificoVeiculosNovos ItemEspecificoVeiculo { get; set; }
        public string NumeroFCI { get; set; }
        public int OrdemProduto { get; set; }
        public string PedidoDeCompraNumero { get; set; }
        public string PedidoDeCompraItemNumero { get; set; }
        public bool? ProduzidoEscalaRelevante { get; set; }
        public List<Rastreavel> Rastreabilidade { get; set; }
        public short ValorEntraNoTotalDaNF { get; set; } = 1;
        // What the DANFE NFC-e (018) prints beside the item; not written to the XML.
        public string SituacaoTributariaNaImpressaoNFCe { get; set; }
        public string CodigoReferenciaImpressao { get; set; }
        public bool InformarDescontoNaImpressao { get; set; }
        public bool InformarAcrescimoNaImpressao { get; set; }
        public decimal? ValorDescontoImpressao { get; set; }
        public decimal? ValorDescontoPromocao { get; set; }
        public string TipoPromocao { get; set; }
    }
}

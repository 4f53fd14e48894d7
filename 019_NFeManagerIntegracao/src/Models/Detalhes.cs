using System;
using System.Collections.Generic;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>DI: an import declaration of an item.</summary>
    public class DecImp
    {
        public string NumeroDocImportacao { get; set; }
        public DateTime DataRegistroDocumento { get; set; }
        public string LocalDesembaracoAduaneiro { get; set; }
        public enumCodigoUFs UFDesembaraco { get; set; }
        public DateTime DataDesembaracoAduaneiro { get; set; }
        public enumDecImpViaTransporte TipoViaTransporte { get; set; }
        public decimal? ValorAFRMM { get; set; }
        public enumDecImpFormaImportacaoIntermediacao FormaImportacao { get; set; }
        public string CPF_CNPJAdquirenteEncomendante { get; set; }
        public enumCodigoUFs? UFAdquirenteEncomendante { get; set; }
        public string CodigoExportador { get; set; }
        public List<DecImpAdicoes> Adicoes { get; set; }
    }

    /// <summary>adi: one addition of an import declaration.</summary>
    public class DecImpAdicoes
    {
        public int NumeroAdicao { get; set; }
        public int SequencialAdicao { get; set; }
        public string CodigoFabricanteEstrangeiro { get; set; }
        public decimal? ValorDescontoItemDI { get; set; }
        public string NumeroDrawBack { get; set; }
    }

    /// <summary>detExport: an export declaration of an item.</summary>
    public class DecExp
    {
        public string NumeroDrawBack { get; set; }
        public DecExpIndireta ExportacaoIndireta { get; set; }
    }

    /// <summary>exportInd: indirect export.</summary>
    public class DecExpIndireta
    {
        public string NumeroRegExportacao { get; set; }
        public string ChaveAcessoEspecExportacao { get; set; }
        public decimal QuantidadeRealmenteExportada { get; set; }
    }

    /// <summary>retTransp: ICMS withheld on freight.</summary>
    public class TransporteRetencao
    {
        public decimal ValorServico { get; set; }
        public decimal BaseRetencao { get; set; }
        public decimal AliquotaRetencao { get; set; }
        public decimal ValorICMSRetido { get; set; }
        public int CFOP { get; set; }
        public string CodigoMunicipioFatoGerador { get; set; }
    }

    /// <summary>veicTransp: the vehicle of the freight.</summary>
    public class TransporteVeiculo
    {
        public string Placa { get; set; }
        public enumCodigoUFs? UFPlaca { get; set; }
        public string RegistroANTT { get; set; }
    }

    /// <summary>vol: one set of transported volumes.</summary>
    public class TransporteVolumes
    {
        public uint? QuantidadeVolumesTransportados { get; set; }
        public string EspecieVolumeTransportados { get; set; }
        public string MarcaVolumesTransportados { get; set; }
        public string NumeracaoVolumesTransportados { get; set; }
        public decimal? PesoLiquido { get; set; }
        public decimal? PesoBruto { get; set; }
        public List<string> NumeroLacres { get; set; }
    }

    /// <summary>infCad: one taxpayer found by the taxpayer look-up.</summary>
    public class CadastroContribuinte
    {
        public string CNPJ { get; set; }
        public string CPF { get; set; }
        public string InscricaoEstadual { get; set; }
        public string InscricaoEstadualUnico { get; set; }
        public string InscricaoEstadualAtual { get; set; }
        public string UF { get; set; }
        public bool ContribuinteHabilitado { get; set; }
        public string CredenciadoParaEmitirNFe { get; set; }
        public string CredenciadoParaEmitirCTe { get; set; }
        public string RazaoSocial { get; set; }
        public string NomeFantasia { get; set; }
        public string RegimeApuracaoICMS { get; set; }
        public string CNAEPrincipal { get; set; }
        public DateTime DataInicioAtividade { get; set; }
        public DateTime DataUltimaModificacaoCadastral { get; set; }
        public DateTime DataBaixaContribuinte { get; set; }
        public string EnderecoLogradouro { get; set; }
        public string EnderecoNumero { get; set; }
        public string EnderecoComplemento { get; set; }
        public string EnderecoBairro { get; set; }
        public string EnderecoCodigoCidade { get; set; }
        public string EnderecoCidade { get; set; }
        public string EnderecoCEP { get; set; }
    }
}

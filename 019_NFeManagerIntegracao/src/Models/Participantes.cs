using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>Issuer of the note (emit).</summary>
    public class Emitente
    {
        public string CPF_CNPJ { get; set; }
        public string RazaoSocial { get; set; }
        public string NomeFantasia { get; set; }
        public string Logradouro { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string CodCidadeIBGE { get; set; }
        public string Cidade { get; set; }
        public enumCodigoUFs UF { get; set; }
        public string CEP { get; set; }
        public string Telefone { get; set; }
        public string InscricaoEstadual { get; set; }
        public string InscricaoMunicipal { get; set; }
        public string CNAEMunicipal { get; set; }
        public enumCRT CodCRT { get; set; }
        public string InscricaoEstadualST { get; set; }
    }

    /// <summary>Recipient of the note (dest); optional on the NFC-e.</summary>
    public class Destinatario
    {
        public string CPF_CNPJ_IDEstrangeiro { get; set; }
        public enumDestinatarioIndicadorID TipoID { get; set; }
        public string Nome_RazaoSocial { get; set; }
        public string Logradouro { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string CodCidadeIBGE { get; set; }
        public string Cidade { get; set; }
        public enumCodigoUFs UF { get; set; }
        public string CEP { get; set; }
        public enumIndicadorIEDest IndicadorInscricaoEstadual { get; set; }
        public bool AtivarVerificacaoTipoID { get; set; }
        public string CodPais { get; set; }
        public string NomePais { get; set; }
        public string Telefone { get; set; }
        public string InscricaoEstadual { get; set; }
        public string InscricaoSuframa { get; set; }
        public string InscricaoMunicipal { get; set; }
        public string Email { get; set; }
    }

    /// <summary>Pick-up place (retirada).</summary>
    public class LocalRetirada
    {
        public string Logradouro { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string Cidade { get; set; }
        public string CPF_CNPJ { get; set; }
        public string Nome { get; set; }
        public string CodCidadeIBGE { get; set; }
        public enumCodigoUFs UF { get; set; }
        public string CEP { get; set; }
        public string CodigoPais { get; set; }
        public string Pais { get; set; }
        public string Telefone { get; set; }
        public string Email { get; set; }
        public string InscricaoEstadual { get; set; }
    }

    /// <summary>Delivery place (entrega).</summary>
    public class LocalEntrega
    {
        public string Logradouro { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string Cidade { get; set; }
        public string CPF_CNPJ { get; set; }
        public string Nome { get; set; }
        public string CodCidadeIBGE { get; set; }
        public enumCodigoUFs UF { get; set; }
        public string CEP { get; set; }
        public string CodigoPais { get; set; }
        public string Pais { get; set; }
        public string Telefone { get; set; }
        public string Email { get; set; }
        public string InscricaoEstadual { get; set; }
    }
}

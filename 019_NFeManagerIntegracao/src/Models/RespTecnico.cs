namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// Responsável Técnico pela emissão da NFe
    /// </summary>
    public class RespTecnico
    {
        /// <summary>
        /// CNPJ - Informar o CNPJ da pessoa responsável 
        /// pela área técnica da emissão do documento fiscal eletrônico.
        /// </summary>
        public string CNPJ { get; set; }

        /// <summary>
        /// xContato - Informar o nome da pessoa a ser contatada na empresa desenvolvedora do aplicativo.
        /// </summary>
        public string NomeContato { get; set; }

        /// <summary>
        /// email - Preencher com o email da pessoa na empresa desenvolvedora do aplicativo com o qual a SEFAZ poderá entrar em contato, se necessário
        /// </summary>
        public string Email { get; set; }

        /// <summary>
        /// fone - Preencher com o número do telefone da pessoa na empresa desenvolvedora do aplicativo com o qual a SEFAZ poderá entrar em contato, se necessário.
        /// </summary>
        public string Fone { get; set; }

        /// <summary>
        /// CSRT - Código de segurança do responsável técnico - Para empresas que não possuem acesso as informações do SEFAZ.
        /// </summary>
        public string CodigoCSRT { get; set; }

        /// <summary>
        /// idCsrt - Codigo de identificacao de CSRT - Para empresas que não possuem acesso as informações do SEFAZ.
        /// </summary>
        public int idCSRT { get; set; }
    }
}

using System;

namespace SAT.Api.Models
{
    // Request body
    class MFERespostaFiscal
    {               
        // Versao
        public String Identificador { get; set; }

        // Chave de acesso do validador
        public String ChaveAcessoValidador { get; set; }

        // Identificador unico da fila
        public String idFila { get; set; }

        // Chave de acesso dada na validacao fiscal
        public String ChaveAcesso { get; set; }

        /// <summary>
        /// NSU returned with the fiscal response.
        /// </summary>
        public String Nsu { get; set; }

        // Codigo de aprovacao na resposta fiscal
        public String NumeroAprovacao { get; set; }

        // Codigo da bandeira na resposta fiscal
        public String Bandeira { get; set; }

        // Codigo da adquirente na resposta fiscal
        public String Adquirente { get; set; }

        /// <summary>
        /// Taxpayer CNPJ that the response refers to.
        /// </summary>
        public String CNPJContribuinte { get; set; }

        /// <summary>
        /// Text returned for the fiscal printout, kept as a plain string.
        /// </summary>
        public String ImpressaoFiscal { get; set; }

        /// <summary>
        /// Document number linked to this response.
        /// </summary>
        public String NumeroDocumento { get; set; }
    }

}

using System;

namespace SAT.Api.Models
{
    // Request body
    class MFEVerificarStatusValidador
    {               
        // Versao
        public String Identificador { get; set; }

        // Chave de acesso do validador
        public String ChaveAcessoValidador { get; set; }

        // Identificador unico da fila
        public String idFila { get; set; }


        /// <summary>
        /// Taxpayer CNPJ sent with the status query.
        /// </summary>
        public String CNPJContribuinte { get; set; }
    }

}

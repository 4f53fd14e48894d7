using System;

namespace SAT.Api.Models
{
    // Request body
    class MFEEnviarStatusPagamento
    {               
        // Versao
        public String Identificador { get; set; }

        // Chave de acesso do validador
        public String ChaveAcessoValidador { get; set; }

        // Codigo de autorizacao do cartao/aprovacao de pagamento     
        public String CodigoAutorizacao { get; set; }


        // BIN
        public String Bin { get; set; }
        
        // Nome do portador do cartao
        public String DonoCartao { get; set; }
        
        // Vencimento do cartao
        public String DataExpiracao { get; set; }
        
        // Instituicao financeira
        public String InstituicaoFinanceira { get; set; }
        
        // Numero de parcelas
        public int Parcelas { get; set; }
        
        // Codigo de pagamento
        public String CodigoPagamento { get; set; }
        
        // Valor do pagamento
        public decimal ValorPagamento { get; set; }

        // Identificador unico da fila
        public String idFila { get; set; }

        // Codigo da bandeira do cartao
        public String TipoBandeira { get; set; }

        // Ultimos quatro digitos do Cartao
        public String UltimosQuatroDigitos { get; set; }
    }

}

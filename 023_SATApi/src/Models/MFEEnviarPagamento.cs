using System;

namespace SAT.Api.Models
{
    // Request body
    class MFEEnviarPagamento
    {               
        // Versao
        public String Identificador { get; set; }

        // Chave de acesso do validador
        public String ChaveAcessoValidador { get; set; }

        // Chave de "rateio de pagamento" (?)
        public String ChaveRequisicao { get; set; }

        // Codigo do estabelecimento
        public int Estabelecimento { get; set; }
        
        // Numero de serie do POS
        public String SerialPOS { get; set; }

        // CNPJ do contribuinte
        public String CNPJContribuinte { get; set; }

        // Valor a ser deduzido do ICMS
        public decimal ICMSBase { get; set; }

        // Valor total da venda
        public decimal ValorTotalVenda { get; set; }
        
        // Eh multiplos pagamentos?
        public Boolean HabilitarMultiplosPagamentos { get; set; }
        
        // Habilita controle anti-fraude (mostra as 6 primeiras e quatro ultimas digitos)
        public Boolean HabilitarControleAntiFraude { get; set; }

        // Codigo da moeda de pagamento
        public String CodigoMoeda
        {
            // Read-only and fixed: every payment request is always sent in Brazilian reais, and no
            // setter exists to change it.
            get
            {
                // ISO 4217 currency code.
                return "BRL";
            }
        }
        
        // Emitir cupom de NFCE?
        public Boolean EmitirCupomNFCE { get; set; }

        // Origem do pagamento
        public String OrigemPagamento { get; set; }
    }

}

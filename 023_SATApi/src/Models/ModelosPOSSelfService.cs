using System;

namespace SAT.Api.Models
{
    // SATReqPagamentoCartaoAutorizadosCompleto: enviar pagamento autorizado com cartao para um cupom fiscal
    public class SATReqPagamentoCartaoAutorizadosCompleto
    {              
        // NSU retornado pelo SEFAZ no pedido de venda.
        public String NSUSefaz { get; set; }

        // Número de identificação único (chave de acesso) do CF-e SAT retornado pelo SEFAZ ao processar o último CF-e a ser confirmado. 
        public String ChaveAcessoCFe { get; set; }
        
        // Código de autorização do cartão.
        public String CodigoAutorizacaoCartao { get; set; }

        // NSU do cartão.
        public String CodigoNSUCartao { get; set; }

        // Bandeira do cartao.
        public String BandeiraCartao { get; set; }

        // Adquirente do cartao.
        public String AdquirenteAprovacaoCartao { get; set; }

        // NFCe (?)
        public Boolean NFCe { get; set; }

    }

    /// <summary>
    /// Result that a card terminal reports for one payment, with the card data needed to fill in
    /// the fiscal payment group.
    /// </summary>
    public class SATRespPagamentoCartaoPOS
    {
        // Transacao valida?
        public Boolean Valido { get; set; }

        // Codigo autorizacao no POS
        public String CodigoAutorizacaoAdquirente { get; set; }

        // Seis primeiros digitos do cartao
        public String SeisPrimeirosDigitosCartao { get; set; }

        // Nome no cartao
        public String DonoCartao { get; set; }

        // Vencimento do cartao
        public String DataExpiracaoCartao { get; set; }

        // Instituicao financeira
        public String InstituicaoFinanceira { get; set; }

        // Numero de parcelas
        public int Parcelas { get; set; }

        // Ultimos quatro digitos do cartao
        public int UltimosQuatroDigitosCartao { get; set; }

        // Diferente do NSU Sefaz / Gerado pela adquirente
        public String CodigoNSUAdquirente { get; set; }

        // Valor do pagamento
        public decimal ValorPagamento { get; set; }


        // NSU Gerado pela propria sefaz
        public String NSUSefaz { get; set; }
        
        // Codigo da bandeira do cartao
        public String BandeiraCartao { get; set; }

    }
}

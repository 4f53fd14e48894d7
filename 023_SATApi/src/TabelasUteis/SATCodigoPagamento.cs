/*
 * Turns a payment-method identifier, given either as an upper-case keyword or as a two-digit code,
 * into the Portuguese description of that method.
 */
using System;

namespace SAT.Api.TabelasUteis
{
    public class SATCodigoPagamento
    {
        /// <summary>
        /// Both spellings share one case group, so "PIX" and "17" both return "PIX". Matching is
        /// exact and case-sensitive, so "pix", "1" or null falls to default.
        /// </summary>
        public static String getDescricaoPagamento(String CodigoPagamento)
        {
            switch (CodigoPagamento)
            {
                case "DINHEIRO":
                case "01": 
                    return "Dinheiro";
                
                case "CHEQUE":
                case "02": 
                    return "Cheque";
                
                case "CARTAO_CREDITO":
                case "03": 
                    return "Cartão de Crédito";
                
                case "CARTAO_DEBITO":
                case "04":
                    return "Cartão de Débito";
                
                // Six labels collapse into "Crédito Loja", among them TICKET, TROCA and the codes
                // 05 and 21, so a description cannot be mapped back to a single input.
                case "TICKET":
                case "TROCA":
                case "CREDITO":
                case "CREDITO_LOJA":
                case "05": 
                case "21":
                    return "Crédito Loja";
                
                // Codes 10, 11 and 13 have no keyword alias and can only be reached by number.
                case "10": 
                    return "Vale Alimentação";
                
                case "11":
                    return "Vale Refeição";

                case "VALE_PRESENTE":
                case "CARTAO_PRESENTE":
                case "12":
                    return "Vale Presente";

                case "13":
                    return "Vale Combustível";
                
                case "DUPLICATA_EM_CARTEIRA":
                case "15":
                    return "Duplicata em Carteira";
                
                case "DEPOSITO":
                case "16":
                    return "Deposito";

                case "PIX":
                case "17":
                    return "PIX";
                
                case "CARTEIRA_DIGITAL":
                case "18":
                    return "Carteira Digital";
                
                // Code 99 and every unlisted value both return "Outros", so the output cannot tell
                // them apart.
                case "99": 
                    return "Outros";
                
                default:
                    return "Outros";
            }
        }
    }
}

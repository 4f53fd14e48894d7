using System;

using SAT.Api.Controller;

namespace SAT.Api.Models
{
    public class SATReqCancVenda
    {
        /// <summary>
        /// Assinatura do AC fornecida pela fabricante do SAT ou leia atributo SAT.ASSINATURA_AC_SAT na configuração do SAT, 
        /// ou no caso do MFe sem intermediador, é a chave de acesso ao validador
        /// </summary>
        public string AssinaturaAC { get; set; }

        /// <summary>
        /// Número do caixa
        /// </summary>
        public int NumeroDoCaixa { get; set; }

        /// <summary>
        /// Chave de acesso do cupom a ser cancelado
        /// </summary>
        public string Chave_CFe { get; set; }

        /// <summary>
        /// CNPJ do Emitente
        /// </summary>
        public string Cnpj
        {
            get
            {
                // Every "CFe" in the key is removed, then the 14 characters after the first six
                // are taken. A key shorter than 20 characters after that removal throws
                // ArgumentOutOfRangeException. A null or empty key gives null.
                if (string.IsNullOrEmpty(Chave_CFe))
                    return null;
                else
                    return Chave_CFe.Replace("CFe", "").Substring(6, 14);
            }
        }
    }
}

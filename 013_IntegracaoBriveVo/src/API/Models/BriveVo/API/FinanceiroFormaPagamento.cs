/*
 * FinanceiroFormaPagamentoData describes one payment method: an id, a name, a type, codigo_nfce, a
 * sort order, a SiTef transaction code, a shortcut number and flags for padrao, carteira_digital,
 * pdv_pos and pre_venda. FinanceiroFormaPagamento wraps it through ModeloBase.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class FinanceiroFormaPagamento : ModeloBase<FinanceiroFormaPagamentoData>{}
    public class FinanceiroFormaPagamentoData
    {

        public long id { get; set; }

        public string nome { get; set; }

        public string tipo { get; set; }

        public bool padrao { get; set; }
        public string codigo_nfce { get; set; }
        /// <summary>
        /// ordem and atalho_numero default to 0 when missing.
        /// </summary>
        public int ordem { get; set; }

        public string codigo_transacao_sitef { get; set; }

        public bool carteira_digital { get; set; }
        public bool pdv_pos { get; set; }
        public bool pre_venda { get; set; }
        public int atalho_numero { get; set; }
    }
}

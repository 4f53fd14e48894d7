/*
 * Holds the reply to a receipt: a message and the resulting installments. Each installment has an
 * id, due date and open, paid and previous amounts.
 */
using System;
using System.Collections.Generic;

namespace CalraRio.ApiManager.Model
{
    public class RecebimentoRetorno
    {
        public string mensagem { get; set; }
        public List<RecebimentoRetornoParcela> parcelas { get; set; }
    }

    public class RecebimentoRetornoParcela
    {
        public string id { get; set; }
        public DateTime vencimento { get; set; }
        public Decimal valor_aberto { get; set; }
        public Decimal valor_pago { get; set; }
        public Decimal valor_anterior { get; set; }
    }
}

/*
 * Carries one order id set through the constructor; the class is internal and marked Obsolete, so
 * any use is flagged.
 */
using System;

namespace UberEats.Api.Models.UberEatsModel.Azure
{
    [Obsolete("Não será mais utilizado o Azure Functions")]
    class CompleteOrder
    {
        public CompleteOrder(string OrderId)
        {
            this.order_id = OrderId;
        }
        public string order_id { get; set; }
    }
}

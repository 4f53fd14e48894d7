namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Informações sobre o cancelamento do pędido
    /// </summary>
    public class OrderCancellation
    {
        /// <summary>
        /// SetOrderStatus always sends MERCHANT as the origin when it cancels.
        /// </summary>
        public string Origin { get; set; }
        public string Reason { get; set; }
    }
}

namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Pagamento do pędido
    /// </summary>
    public class OrderPayment
    {
        public string Method { get; set; }
        public decimal Value { get; set; }
        /// <summary>
        /// Pago online, pela plataforma
        /// </summary>
        public bool Prepaid { get; set; }
        /// <summary>
        /// Troco para (pagamento em dinheiro)
        /// </summary>
        public decimal ChangeFor { get; set; }
    }
}

namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Informações sobre o método de entrega do pędido e respectivo endereço;
    /// </summary>
    public class OrderDelivery
    {
        /// <summary>
        /// Método escolhido pelo consumidor, pick-up é da plataforma 
        /// e merchant-delivery é da estabelecimento
        /// </summary>
        /// <example>merchant-delivery</example>
        public string Method { get; set; }

        /// <summary>
        /// Caso o estabelecimento tenha necessidade de realizar 
        /// separação para entrega colocar em segundos estimados para a entrega.
        /// </summary>
        /// <example>1200</example>
        public int Time { get; set; }

        /// <summary>
        /// This is the delivery address. Latitude and Longitude are non-nullable doubles, so
        /// missing coordinates read as 0.
        /// </summary>
        public Address Address { get; set; }
        /// <summary>
        /// This is only filled when a third-party carrier handles delivery. Time above is in
        /// seconds, so 1200 means 20 minutes.
        /// </summary>
        public OrderDeliveryShip Ship { get; set; }
    }
}

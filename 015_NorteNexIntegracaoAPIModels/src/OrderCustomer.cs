namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Informações sobre o consumidor do pędido
    /// </summary>
    public class OrderCustomer
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Email { get; set; }
        public string Cpf { get; set; }
        /// <summary>
        /// The phone is split into area code and number, both kept as strings so leading zeros
        /// survive.
        /// </summary>
        public string PhoneDdd { get; set; }
        public string PhoneNumber { get; set; }
    }
}

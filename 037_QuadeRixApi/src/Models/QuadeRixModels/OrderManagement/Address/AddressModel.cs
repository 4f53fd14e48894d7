namespace QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Address
{
    /// <summary>
    /// Representa um endereço dentro de um OrderModel
    /// </summary>
    public class AddressModel
    {
        /// <summary>
        /// Representa o identificador deste endereço
        /// </summary>
        public int id { get; set; }
        /// <summary>
        /// Representa o CEP deste endereço
        /// </summary>
        public string cep { get; set; }
        /// <summary>
        /// Representa o uf deste endereço
        /// </summary>
        public string uf { get; set; }
        /// <summary>
        /// Representa a cidade deste endereço
        /// </summary>
        public string cidade { get; set; }
        /// <summary>
        /// Representa o bairro deste endereço
        /// </summary>
        public string bairro { get; set; }
        /// <summary>
        /// Representa a rua deste endereço
        /// </summary>
        public string rua { get; set; }
        /// <summary>
        /// Representa o número deste endereço
        /// </summary>
        public string num { get; set; }
        /// <summary>
        /// Representa a complemento deste endereço
        /// </summary>
        public string complemento { get; set; }
        /// <summary>
        /// Representa o ponto de referencia deste endereço
        /// </summary>
        public string ponto_referencia { get; set; }
        /// <summary>
        /// Representa a latitude deste endereço
        /// </summary>
        public double lat { get; set; }
        /// <summary>
        /// Representa a longitude deste endereço
        /// </summary>
        public double lng { get; set; }
    }
}

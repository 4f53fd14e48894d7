namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Informações sobre o endereço de entrega do pędido
    /// </summary>
    public class Address
    {
        /// <summary>
        /// Nome da rua
        /// </summary>
        public string Street { get; set; }
        /// <summary>
        /// Número do endereço
        /// </summary>
        public string StreetNumber { get; set; }
        /// <summary>
        /// Complemento do endereço (uso opcional)
        /// </summary>
        public string Complement { get; set; }
        /// <summary>
        /// Bairro do endereço
        /// </summary>
        public string Neighborhood { get; set; }
        /// <summary>
        /// Cidade do endereço
        /// </summary>
        public string City { get; set; }
        /// <summary>
        /// Código IBGE da cidade
        /// </summary>
        public string CityCode { get; set; }
        /// <summary>
        /// Estado (siga abreviação UF)
        /// </summary>
        public string State { get; set; }
        /// <summary>
        /// País
        /// </summary>
        public string Country { get; set; }
        /// <summary>
        /// CEP
        /// </summary>
        public string PostalCode { get; set; }
        /// <summary>
        /// Referência de localidade
        /// </summary>
        public string Reference { get; set; }
        /// <summary>
        /// Latitude da localidade
        /// </summary>
        public double Latitude { get; set; }
        /// <summary>
        /// Longitude da localidade
        /// </summary>
        public double Longitude { get; set; }
    }
}

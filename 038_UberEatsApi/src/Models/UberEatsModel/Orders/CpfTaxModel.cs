/*
 * Holds the key and ciphertext that EaterModel.cpf_capturado passes to decryption.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class CpfTaxModel
    {
        public string key { get; set; }
        public string ciphertext { get; set; }
    }
}

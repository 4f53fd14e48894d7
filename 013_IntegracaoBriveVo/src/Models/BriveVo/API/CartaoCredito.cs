/*
 * Describes one credit card record as received from the API: CartaoCredito carries its payload
 * through ModeloBase<CartaoCreditoData>, and the data class is a flat set of properties, mostly
 * strings.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Newtonsoft.Json;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    public class CartaoCredito : ModeloBase<CartaoCreditoData>
    {


    }

    public class CartaoCreditoData
    {
        public string id { get; set; }
        public string credenciadora { get; set; }
        public string cnpj { get; set; }
        public string nome { get; set; }
        public string bandeira_id { get; set; }
        public int parcelas { get; set; }
        public string bandeira_nome { get; set; }
        public int dia { get; set; }
        /// <summary>
        /// Kept as a string, so converting the rate to a number is left to the caller.
        /// </summary>
        public string taxa_administrativa { get; set; }
        public string alias_cartao { get; set; }
        public string tipo { get; set; }       
    }

   
}

using System.Collections.Generic;
using Newtonsoft.Json;
using QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Address;
using QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Items;
using QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Users;
using QuadeRix.Api.Enums;

namespace QuadeRix.Api.Models.QuadeRixModels.OrderManagement
{
    /// <summary>
    /// Modelo padrão de um pedido
    /// </summary>
    public class OrderModel
    {
        /// <summary>
        /// Representa o indentificador deste estabelecimento
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int id_estabelecimento { get; set; }
        /// <summary>
        /// Representa o indentificador deste pedido
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string cod_pedido { get; set; }
        /// <summary>
        /// Representa a data em que este pedido foi realizado
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string data { get; set; }
        /// <summary>
        /// Representa o fuso horario
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int gmt { get; set; }
        /// <summary>
        /// Representa se o pedido está pronto
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int pedido_pronto { get; set; }
        /// <summary>
        /// Representa a data em que o pedido foi marcado como pronto
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public object data_pedido_pronto { get; set; }
        /// <summary>
        /// Representa um cupom de desconto que pode ser aplicado a um pedido
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public OrderCoupon cupom { get; set; }
        /// <summary>
        /// Representa o tipo de entrega escolhido pelo cliente
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// <para>PARA LEITURA USE: GetDeliveryType()</para>
        /// </summary>
        public string tipo_entrega { get; set; }
        /// <summary>
        /// Representa o tempo padrão de entrega cadastrado pelo estabelecimento
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int? prazo { get; set; }
        /// <summary>
        /// Representa o tempo mínimo de entrega cadastrado pelo estabelecimento
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int? prazo_min { get; set; }
        /// <summary>
        /// Representa o tempo máximo de entrega cadastrado pelo estabelecimento
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int? prazo_max { get; set; }
        /// <summary>
        /// Representa a cetegoria de pagamento, por exemplo, Cartão, Vale Refeição, Dinheiro
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string categoria_pagamento { get; set; }
        /// <summary>
        /// Representa a forma de pagamento
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string forma_pagamento { get; set; }
        /// <summary>
        /// Representa o valor a ser troco, caso seja necessário
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public double troco { get; set; }
        /// <summary>
        /// Representa o valor total do pedido
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public double valor_total { get; set; }
        /// <summary>
        /// Representa uma observação enviada pelo usuário
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string observacao { get; set; }
        /// <summary>
        /// Representa o valor a ser cobrado de taxa na entrega
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public double taxa_entrega { get; set; }
        /// <summary>
        /// Representa o nome da taxa que foi cobrada
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string nome_taxa_entrega { get; set; }
        /// <summary>
        /// Representa o modelo de um pedido que indica o status do mesmo
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public OrderStatusModel status { get; set; }
        /// <summary>
        /// Representa a lista dos items de um pedido
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public List<OrderItemModel> produtos { get; set; }
        /// <summary>
        /// Representa as informações do usuário que efetuou este pedido
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public UserModel usuario { get; set; }
        /// <summary>
        /// Representa o endereço de entrega. Caso o Cliente tenha escolhido retirada, este campo será false
        ///<para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public object endereco
        {
            // The getter returns the parsed AddressModel, not the raw value that was assigned, so
            // reading this property after deserialization yields either null or an AddressModel.
            get { return _endereco; }
            // The payload sends either an address object or the literal false, so the property is
            // typed object and normalised here.
            set
            {
                // A boolean false means the customer chose pickup; it is stored as null so callers
                // can test for a missing address without type checks.
                if (value == null || (value is bool && (bool)value == false))
                {
                    // Any other bool, such as true, falls through to the else branch and is parsed
                    // as text.
                    _endereco = null;
                }
                else
                {
                    // Any non-false value, such as a JObject from Newtonsoft, is turned back into
                    // JSON text and parsed again into an AddressModel. A null value is stored as
                    // null by the branch above.
                    _endereco = JsonConvert.DeserializeObject<AddressModel>(value.ToString());
                }
            }
        }
        /// <summary>
        /// Holds the parsed address; null when the order is for pickup.
        /// </summary>
        private AddressModel _endereco;

        /// <summary>
        /// Retorna um OrderDeliveryType para facilitar na verificação do tipo de entrega informado pelo cliente
        /// </summary>
        /// <returns></returns>
        public OrderDeliveryType GetDeliveryType()
        {
            // Only this exact, case-sensitive text maps to PICKUP. Null, empty or any other value
            // counts as DELIVERY.
            if (tipo_entrega == "Retirada") return OrderDeliveryType.PICKUP;

            // DELIVERY is the fallback for every value not matched above.
            return OrderDeliveryType.DELIVERY;
        }
    }
}

using QuadeRix.Api.Enums;
using QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Users;

namespace QuadeRix.Api.Models.QuadeRixModels.OrderManagement
{
    /// <summary>
    /// Carries the same order header fields as OrderModel but has no products, user or address, so
    /// it suits lightweight order listings. Changes to shared fields in OrderModel must be mirrored
    /// here by hand, because the two classes do not share a base type.
    /// </summary>
    public class OrderSimpleModel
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
    }

    /// <summary>
    /// Status object nested in both order models. The id is the numeric status code and status is
    /// its text as sent by the server.
    /// </summary>
    public class OrderStatusModel
    {
        /// <summary>
        /// Numeric status code. It is not typed as the OrderStatus enum, so values outside that
        /// enum still deserialize.
        /// </summary>
        public int id
        {
            // Auto-property with a public getter.
            get;
            // Public setter, so the JSON deserializer can fill the value.
            set;
        }
        /// <summary>
        /// Text form of the status. It is kept as received and is not checked against id.
        /// </summary>
        public string status
        {
            // Auto-property with a public getter.
            get;
            // Public setter, so the JSON deserializer can fill the value.
            set;
        }
    }
}

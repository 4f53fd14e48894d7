namespace AiqFome.Api.Enums
{
    /// <summary>
    /// Enumerador que descreve o tipo do pedido, se é para delivery ou para retirada na loja.
    /// </summary>
    public enum OrderDeliveryType
    {
        /// <summary>
        /// Pedido para Delivery
        /// UTILIZADO PARA INDICAR QUE O PEDIDO VAI SER ENTREGUE NO ENDEREÇO INDICADO NA AIQFOME
        /// </summary>
        DELIVERY = 0,

        /// <summary>
        /// Pedido para a retirada na loja.
        /// UTILIZADO PARA INDICAR QUE O PEDIDO É PARA RETIRADA NA LOJA
        /// </summary>
        PICKUP = 1
    }
}

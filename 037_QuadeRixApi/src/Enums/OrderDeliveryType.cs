/*
 * Delivery kinds that OrderModel.GetDeliveryType derives from tipo_entrega.
 */
namespace QuadeRix.Api.Enums
{
    public enum OrderDeliveryType
    {
        /// <summary>
        /// Returned for any tipo_entrega other than "Retirada", null included.
        /// </summary>
        DELIVERY,
        PICKUP
    }
}

/*
 * Maps an order as received in JSON. The order root links merchant, customer, items, benefits,
 * fees, payments and totals, plus delivery, schedule, indoor and takeout sections. A separate
 * event type reports order status changes along with their metadata. Enum fields carry
 * StringEnumConverter, so they travel as names.
 */
using IFood.API.Enums;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System;
using System.Collections.Generic;

namespace IFood.API.IFoodModels.Order
{
    public class AdditionalFeesModel
    {
        public string type { get; set; }
        public decimal value { get; set; }
    }

    /// <summary>
    /// value is a double, while fees and payments use decimal, so combining them needs an explicit
    /// cast.
    /// </summary>
    public class BenefitsModel
    {
        public double value { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public BenefitsTarget target { get; set; }
        public string targetId { get; set; }
        public List<SponsorshipValuesModel> sponsorshipValues { get; set; }
    }

    public class CustomerModel
    {
        public string name { get; set; }
        public string documentNumber { get; set; }
        public decimal ordersCountOnMerchant { get; set; }
        public string id { get; set; }
        public CustomerPhoneModel phone { get; set; }
    }

    public class CustomerPhoneModel
    {
        public string number { get; set; }
        public string localizer { get; set; }
        /// <summary>
        /// The field is nullable, so an absent expiration stays null instead of DateTime.MinValue.
        /// </summary>
        public DateTime? localizerExpiration { get; set; }
    }

    public class DeliveryInfoModel
    {
        [JsonConverter(typeof(StringEnumConverter))]
        public DeliveryMode mode { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public DeliveryMethodDeliveredBy deliveredBy { get; set; }
        public DateTime? deliveryDateTime { get; set; }
        public DeliveryAddressModel deliveryAddress { get; set; }
        public string observations { get; set; }
        public string pickupCode { get; set; }
    }

    public class MerchantModel
    {
        public string id { get; set; }
        public string name { get; set; }
    }

    public class OrderCancellationRequestType
    {
        public int cancelCodeId { get; set; }
        public string description { get; set; }
    }

    public class OrderEventMetaDataModel
    {
        /// <summary>
        /// Keys bind by their spelling apart from case, so the incoming JSON must use these
        /// underscored names.
        /// </summary>
        public string Reason_code { get; set; }
        public string Details { get; set; }
        public string ORIGIN { get; set; }
        public string CLIENT_ID { get; set; }
        public string CANCEL_STAGE { get; set; }
        public string CANCEL_CODE { get; set; }
        public string CANCEL_ORIGIN { get; set; }
        public string PAYMENT_TYPE { get; set; }
    }

    public class OrderEventModel
    {
        public string id { get; set; }
        /// <summary>
        /// StringEnumConverter reads the event code by name, and a code with no matching
        /// StatusOrderEvent member makes deserialization throw.
        /// </summary>
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusOrderEvent code { get; set; }
        /// <summary>
        /// createdAt is kept as a string here, unlike OrderModel.createdAt, which is parsed into a
        /// nullable DateTime.
        /// </summary>
        public string createdAt { get; set; }
        public string fullCode { get; set; }
        public string orderId { get; set; }
        public OrderEventMetaDataModel metadata { get; set; }
    }

    public class OrderModel
    {
        /// <summary>
        /// Because items and benefits start as empty lists, an order whose JSON omits them has
        /// empty lists rather than null. Newtonsoft adds into these lists when the keys are
        /// present, and an explicit null in the JSON replaces them with null.
        /// </summary>
        public OrderModel()
        {
            items = new List<ItemModel>();
            benefits = new List<BenefitsModel>();
        }
        public List<BenefitsModel> benefits { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public CategoriesType category { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public OrderType orderType { get; set; }
        public PaymentModel payments { get; set; }
        public MerchantModel merchant { get; set; }
        public string salesChannel { get; set; }
        public PickingModel picking { get; set; }
        public OrderTiming orderTiming { get; set; }
        public DateTime? createdAt { get; set; }
        public TotalModel total { get; set; }
        public string preparationStartDateTime { get; set; }
        public string id { get; set; }
        public string displayId { get; set; }
        public List<ItemModel> items { get; set; }
        public CustomerModel customer { get; set; }
        public string extraInfo { get; set; }
        /// <summary>
        /// This list is not initialized, so unlike items and benefits it is null when the JSON
        /// omits it.
        /// </summary>
        public List<AdditionalFeesModel> additionalFees { get; set; }
        public DeliveryInfoModel delivery { get; set; }
        public ScheduleModel schedule { get; set; }
        public IndoorModel indoor { get; set; }
        public TakeoutModel takeout { get; set; }
    }
}

/*
 * Maps how an order is paid. A payment holds its methods plus a pending amount and a prepaid flag.
 * Each method carries an amount and a currency, with optional wallet, cash or card details. The
 * order's picking, schedule and takeout details sit here too.
 */
using IFood.API.Enums;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System;
using System.Collections.Generic;

namespace IFood.API.IFoodModels.Order
{
    public class PaymentCardModel
    {
        public string brand { get; set; }
    }

    public class PaymentCashModel
    {
        public decimal changeFor { get; set; }
    }

    public class PaymentDigitalWalletModel
    {
        public string description { get; set; }
        public string name { get; set; }
    }

    public class PaymentMethodModel
    {
        /// <summary>
        /// The method is read by enum name, and an unknown method name makes deserialization throw.
        /// </summary>
        [JsonConverter(typeof(StringEnumConverter))]
        public PaymentMethod method { get; set; }
        public PaymentDigitalWalletModel wallet { get; set; }
        public string currency { get; set; }
        public bool prepaid { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public PaymentMethodType type { get; set; }
        public decimal value { get; set; }
        /// <summary>
        /// changeFor is a non-nullable decimal, so a cash object without it reads as 0.
        /// </summary>
        public PaymentCashModel cash { get; set; }
        public PaymentCardModel card { get; set; }
    }

    public class PaymentModel
    {
        public List<PaymentMethodModel> methods { get; set; }
        public decimal pending { get; set; }
        public bool prepaid { get; set; }
    }

    public class PickingModel
    {
        public string picker { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public ReplacementOption replacementOptions { get; set; }
    }

    public class ScheduleModel
    {
        /// <summary>
        /// Both bounds are nullable, so either can be absent and stays null.
        /// </summary>
        public DateTime? deliveryDateTimeStart { get; set; }
        public DateTime? deliveryDateTimeEnd { get; set; }
    }

    public class TakeoutModel
    {
        [JsonConverter(typeof(StringEnumConverter))]
        public TakeoutMode mode { get; set; }
        public DateTime? takeoutDateTime { get; set; }
    }
}

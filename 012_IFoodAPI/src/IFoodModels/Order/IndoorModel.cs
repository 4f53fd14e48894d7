/*
 * Describes indoor service: a mode sent as its enum name, an optional delivery time, and a table.
 */
using IFood.API.Enums;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System;

namespace IFood.API.IFoodModels.Order
{
    public class IndoorModel
    {
        [JsonConverter(typeof(StringEnumConverter))]
        public IndoorMode mode { get; set; }
        public DateTime? deliveryDateTime { get; set; }
        public string table { get; set; }
    }
}

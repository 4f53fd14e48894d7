/*
 * Maps a store's opening hours as a list of shifts, each with a weekday, a start time and a
 * duration.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace IFood.API.IFoodModels
{
    public class OpeningHoursModel
    {
        /// <summary>
        /// JsonProperty fixes the key for both reads and writes, so output is camelCase.
        /// </summary>
        [Description("storeId"), Newtonsoft.Json.JsonProperty("storeId")]
        public string StoreId { get; set; }
        [Description("shifts"), Newtonsoft.Json.JsonProperty("shifts")]
        public List<ShiftModel> Shifts { get; set; }
    }

    public class ShiftModel
    {
        /// <summary>
        /// Id is a Guid, so a value that is not a valid GUID string makes deserialization throw.
        /// </summary>
        [Description("id"), Newtonsoft.Json.JsonProperty("id")]
        public Guid Id { get; set; }
        [Description("dayOfWeek"), Newtonsoft.Json.JsonProperty("dayOfWeek")]
        public string DayOfWeek { get; set; }
        [Description("start"), Newtonsoft.Json.JsonProperty("start")]
        public string Start { get; set; }
        [Description("duration"), Newtonsoft.Json.JsonProperty("duration")]
        public int Duration { get; set; }
    }
}

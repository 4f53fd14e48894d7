/*
 * Describes one merchant interruption by id and description, with start and end kept as raw
 * strings rather than parsed dates.
 */
using Newtonsoft.Json;
using System.ComponentModel;

namespace IFood.API.IFoodModels
{
    public class MerchantInterruptionModel
    {
        [Description("id")]
        public string Id { get; set; }
        [Description("description")]
        public string Description { get; set; }
        [Description("start")]
        public string Start { get; set; }
        [Description("end")]
        public string End { get; set; }
    }
}

/*
 * Maps a merchant status reply. One status object names an operation and a sales channel, and
 * carries its state, an optional reopen rule and a list of validation results, each with its own
 * state and message. The available field is a string, not a bool, so it keeps whatever text the
 * reply sends.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace IFood.API.IFoodModels
{
    public class MerchantStatusModel
    {
        public string operation { get; set; }
        public string salesChannel { get; set; }
        public string available { get; set; }
        public string state { get; set; }
        public MerchantStatusReonpenableModel reopenable { get; set; }
        public List<MerchantStatusValidationModel> validations { get; set; }
    }

    public class MerchantStatusReonpenableModel
    {
        public string identifier { get; set; }
        public string type { get; set; }
        public bool reopenable { get; set; }
    }

    public class MerchantStatusValidationModel
    {
        public string id { get; set; }
        public string code { get; set; }
        public string state { get; set; }
        public MerchantStatusValidationMessageModel message { get; set; }
    }
}

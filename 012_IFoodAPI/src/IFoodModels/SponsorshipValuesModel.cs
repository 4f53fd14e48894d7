/*
 * Names one sponsorship entry of a benefit together with its double value.
 */
using Newtonsoft.Json;

namespace IFood.API.IFoodModels
{
    public class SponsorshipValuesModel
    {
        public string name { get; set; }
        public double value { get; set; }
    }
}

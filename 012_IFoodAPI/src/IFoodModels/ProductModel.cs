/*
 * Maps catalog data. Categories hold products; products hold prices, context modifiers and option
 * groups; option groups hold options that carry their own prices. Pizza products have a separate
 * shape with toppings, crusts, edges, sizes and shifts. Delivery addresses, coordinates and a
 * generic page wrapper for listing results also live here. Availability fields use
 * StatusDisponibilidade, written by name through StringEnumConverter everywhere except in
 * CategoryModel.
 */
using IFood.API.Enums;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.Collections.Generic;

namespace IFood.API.IFoodModels
{
    public class CategoryModel
    {
        /// <summary>
        /// items starts empty, so a category read without an items key has an empty list rather
        /// than null.
        /// </summary>
        public CategoryModel()
        {
            items = new List<ProductModel>();
        }
        public string id { get; set; }
        public int index { get; set; }
        public string externalCode { get; set; }
        public string name { get; set; }
        /// <summary>
        /// This status has no StringEnumConverter, so by default Newtonsoft writes it as a number,
        /// while reads still accept either a number or a member name.
        /// </summary>
        public StatusDisponibilidade status { get; set; }
        public List<ProductModel> items { get; set; }

        public string template { get; set; }
    }

    public class CoordinatesModel
    {
        /// <summary>
        /// These coordinates are strings, unlike the double latitude and longitude of the merchant
        /// address, so they are not parsed as numbers.
        /// </summary>
        public string latitude { get; set; }
        public string longitude { get; set; }
    }

    /// <summary>
    /// Adds reference, complement and coordinates to the AddressModel fields.
    /// </summary>
    public class DeliveryAddressModel : AddressModel
    {
        public string reference { get; set; }
        public string complement { get; set; }
        public CoordinatesModel coordinates { get; set; }
    }

    public class LocalizerModel
    {
        public string Id { get; set; }
    }

    public class OptionGroupModel
    {
        public string id { get; set; }
        public string name { get; set; }
        public string externalCode { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusDisponibilidade status { get; set; }
        public int index { get; set; }
        /// <summary>
        /// min and max are plain ints, so both default to 0 when the JSON leaves them out.
        /// </summary>
        public int min { get; set; }
        public int max { get; set; }
        public List<OptionsModel> options { get; set; }
    }

    public class OptionsModel
    {
        public string id { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusDisponibilidade status { get; set; }
        public int index { get; set; }
        public string productId { get; set; }
        public string name { get; set; }
        public string description { get; set; }
        public string externalCode { get; set; }
        public string imagePath { get; set; }
        /// <summary>
        /// Each option can carry its own price, separate from the product price.
        /// </summary>
        public ProductPriceModel price { get; set; }
        public string ean { get; set; }
    }

    public class ProductPizzaModel
    {
        public string id { get; set; }
        public List<ProductPizzaToppingModel> toppings { get; set; }
        public List<ProductPizzaCrustModel> crusts { get; set; }
        public List<ProductPizzaEdgeModel> edges { get; set; }
        public List<ProductPizzaSizeModel> sizes { get; set; }
        public List<ProductPizzashiftModel> shifts { get; set; }
    }

    public class ProductPizzaToppingModel
    {
        public string description { get; set; }
        public string name { get; set; }
        public string externalCode { get; set; }
        public string id { get; set; }
        /// <summary>
        /// sequence is a bool here but an int in the crust, edge and size models.
        /// </summary>
        public bool sequence { get; set; }
        public int index { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusDisponibilidade status { get; set; }
    }

    public class ProductPizzaCrustModel
    {
        public string id { get; set; }
        public string name { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusDisponibilidade status { get; set; }
        public string externalCode { get; set; }
        public int sequence { get; set; }
        public int index { get; set; }
    }

    public class ProductPizzaEdgeModel
    {
        public string id { get; set; }
        public string name { get; set; }
        public int sequence { get; set; }
        public int index { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusDisponibilidade status { get; set; }
    }

    public class ProductPizzaSizeModel
    {
        public string id { get; set; }
        public string externalCode { get; set; }
        public string name { get; set; }
        public int sequence { get; set; }
        public int index { get; set; }
        /// <summary>
        /// slices defaults to 0 when missing, because int is not nullable.
        /// </summary>
        public int slices { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusDisponibilidade status { get; set; }
    }

    public class ProductPizzashiftModel
    {

    }

    public class ProductPriceModel
    {
        /// <summary>
        /// Both amounts are decimal, and a price object without originalValue reads it as 0.
        /// </summary>
        public decimal value { get; set; }
        public decimal originalValue { get; set; }
    }


    public class ProductModel
    {
        public string id { get; set; }
        public string name { get; set; }
        public string description { get; set; }
        public string category { get; set; }
        public string catalog { get; set; }
        public string externalCode { get; set; }
        public string ean { get; set; }
        public string serving { get; set; }
        [JsonConverter(typeof(StringEnumConverter))]
        public StatusDisponibilidade status { get; set; }
        public string productId { get; set; }
        public int index { get; set; }
        public string imagePath { get; set; }
        public ProductPriceModel price { get; set; }
        /// <summary>
        /// These lists are left null when the JSON omits them, unlike CategoryModel.items.
        /// </summary>
        public List<ContextModifier> contextModifiers { get; set; }
        public List<OptionGroupModel> optionGroups { get; set; }
    }

    /// <summary>
    /// Wraps one page of results of any element type, and elements is null if the key is absent.
    /// </summary>
    public class ResultPaginateModel<T>
    {
        public int page { get; set; }
        public int count { get; set; }
        public int limit { get; set; }
        public List<T> elements { get; set; }
    }

}

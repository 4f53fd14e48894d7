/*
 * Maps a merchant's details: identity, business data, creation time, a postal address with
 * coordinates, and the operations it runs. Each operation lists sales channels that are switched
 * on or off. The classes nest in one direction, from merchant to address and operations, and from
 * operation to sales channels, so deserializing the merchant fills the whole tree in one pass.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace IFood.API.IFoodModels
{
    public class MerchantAdressModel
    {
        /// <summary>
        /// Description only records the camelCase JSON key and Newtonsoft ignores it. Reads still
        /// bind, because Newtonsoft matches names without regard to case, so "id" fills Id. Written
        /// output uses the property names as spelled.
        /// </summary>
        [Description("id")]
        public string Id { get; set; }
        [Description("name")]
        public string Name { get; set; }
        [Description("corporateName")]
        public string CorporateName { get; set; }
        [Description("averageTicket")]
        public decimal AverageTicket { get; set; }
        [Description("exclusive")]
        public bool Exclusive { get; set; }
        [Description("type")]
        public string Type { get; set; }
        [Description("status")]
        public string Status { get; set; }
        /// <summary>
        /// The type is not nullable, so a missing createdAt leaves DateTime.MinValue.
        /// </summary>
        [Description("createdAt")]
        public DateTime CreatedAt { get; set; }
        [Description("address")]
        public Address Address { get; set; }
        [Description("operations")]
        public List<Operation> Operations { get; set; }
        [Description("test")]
        public string Test { get; set; }
    }

    public class Address
    {
        [Description("country")]
        public string Country { get; set; }
        [Description("state")]
        public string State { get; set; }
        [Description("city")]
        public string City { get; set; }
        [Description("district")]
        public string District { get; set; }
        [Description("street")]
        public string Street { get; set; }
        [Description("number")]
        public string Number { get; set; }
        [Description("postalCode")]
        public string PostalCode { get; set; }
        [Description("latitude")]
        public double Latitude { get; set; }
        [Description("longitude")]
        public double Longitude { get; set; }
    }

    public class Operation
    {
        [Description("name")]
        public string Name { get; set; }
        [Description("salesChannels")]
        public List<SalesChannel> SalesChannels { get; set; }
    }

    public class SalesChannel
    {
        [Description("name")]
        public string Name { get; set; }
        [Description("enabled")]
        public bool Enabled { get; set; }
    }
}

/*
 * Customer data carried on an order: name, phones, email, order count and receipt document as
 * plain fields, with address details in a nested UserAddress.
 */
namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement.Users
{
    public class User
    {
        public string name { get; set; }
        public string surname { get; set; }
        public string mobile_phone { get; set; }
        public string phone_number { get; set; }
        public string email { get; set; }
        public int order_count { get; set; }
        public string document_receipt { get; set; }
        public UserAddress address { get; set; }
        /// <summary>
        /// Uses the same UserAddress shape as address.
        /// </summary>
        public UserAddress payment_method { get; set; }
    }

    /// <summary>
    /// Address as text fields only, down to number and state_uf, so nothing here is parsed or
    /// checked.
    /// </summary>
    public class UserAddress
    {
        public string street_name { get; set; }
        public string number { get; set; }
        public string complement { get; set; }
        public string reference { get; set; }
        public string phone { get; set; }
        public string mobile_phone { get; set; }
        public string neighborhood_name { get; set; }
        public string city_name { get; set; }
        public string state_uf { get; set; }
    }
}

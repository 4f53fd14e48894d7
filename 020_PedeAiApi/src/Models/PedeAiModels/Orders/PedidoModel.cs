/*
 * OrderRootModel wraps one order under order. OrderModel carries client, timing, payment and money
 * fields, a nested OrderAddressModel, and a list of the Orders namespace's ItemModel line items.
 * OrderAddressModel links back through order_id and client_id and holds street, area and phone
 * details. Its coordinates are strings, as in Merchant.
 */
using System.Collections.Generic;

namespace PedeAi.Api.Models.PedeAiModels.Orders
{
  public class OrderAddressModel
  {
    public int id { get; set; }
    public int order_id { get; set; }
    public int client_id { get; set; }
    public string street { get; set; }
    public string city { get; set; }
    public string state { get; set; }
    public string zipcode { get; set; }
    public string location_name { get; set; }
    public string country { get; set; }
    public string ip_address { get; set; }
    public string contact_phone { get; set; }
    public string formatted_address { get; set; }
    public string google_lat { get; set; }
    public string google_lng { get; set; }
    public string area_name { get; set; }
  }
  public class OrderModel
  {
    public int id { get; set; }
    public int old_merchant_id { get; set; }
    public string order_token { get; set; }
    public int client_id { get; set; }
    public string client_name { get; set; }
    /// <summary>
    /// Date and times are kept as raw strings; nothing here parses them.
    /// </summary>
    public string order_date { get; set; }
    public string order_time { get; set; }
    public string delivery_time { get; set; }
    public string status { get; set; }
    /// <summary>
    /// Money amounts are doubles, so totals summed from them may carry binary rounding.
    /// </summary>
    public double voucher_amount { get; set; }
    public string voucher_type { get; set; }
    public double sub_total { get; set; }
    public double total { get; set; }
    public double order_change { get; set; }
    public double delivery_charge { get; set; }
    public double packaging_tax { get; set; }
    public string payment_method { get; set; }
    public string payment_provider_name { get; set; }
    public string delivery_instruction { get; set; }
    public string trans_type { get; set; }
    public string contact_phone { get; set; }
    /// <summary>
    /// Delivery address; expect null when an order lacks one.
    /// </summary>
    public OrderAddressModel order_address { get; set; }
    public bool leveai_enabled { get; set; }
    public string observations { get; set; }
    public List<ItemModel> items { get; set; }
  }
  public class OrderRootModel
  {
    public OrderModel order { get; set; }
  }
}

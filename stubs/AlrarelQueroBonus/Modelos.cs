// Stand-in for the maker's AlrarelQueroBonus client library: the models and the API error that
// 033's QueroBonus screens and QueroBonusUtil use (only those members).
using System;

namespace AlrarelQueroBonus.Client
{
    /// <summary>An error answer of the programme: its HTTP status and its JSON body.</summary>
    public class ApiException : Exception
    {
        public ApiException(int errorCode, string message, object errorContent = null) : base(message)
        {
            ErrorCode = errorCode;
            ErrorContent = errorContent;
        }

        public int ErrorCode { get; set; }
        public object ErrorContent { get; set; }
    }

    /// <summary>The store's credentials in the programme.</summary>
    public class Configuration
    {
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }
}

namespace AlrarelQueroBonus.Model
{
    public class CustomerInfo
    {
        public int? Id { get; set; }
        public string Name { get; set; }
        public string Cpf { get; set; }
        public string PhoneDdd { get; set; }
        public string PhoneNumber { get; set; }
    }

    public class CustomerCreate
    {
        public string Cpf { get; set; }
        public string Name { get; set; }
        public string PhoneDdd { get; set; }
        public string PhoneNumber { get; set; }
    }

    public class CustomerCoupon
    {
        public int? Id { get; set; }
        public double? Value { get; set; }
        public double? MinOrderValue { get; set; }
        public DateTime? DueDate { get; set; }
        /// <summary>The verification code (PIN) the coupon is used with.</summary>
        public string Code { get; set; }
    }

    /// <summary>The answer to a verification-code request: where the SMS went.</summary>
    public class CustomerCodeSend
    {
        public int? CustomerId { get; set; }
        public string Phone { get; set; }
        public DateTime? SentAt { get; set; }
    }

    /// <summary>A purchase told to the programme, with the coupon used on it (if any).</summary>
    public class OrderCreate
    {
        public int? CustomerId { get; set; }
        public string Code { get; set; }
        public double? Value { get; set; }
        public int? CouponId { get; set; }
        public string ExternalId { get; set; }
    }

    public class Order
    {
        public int? Id { get; set; }
        public int? CustomerId { get; set; }
        public double? Value { get; set; }
        public int? CouponId { get; set; }
        public double? Discount { get; set; }
        public string ExternalId { get; set; }
    }
}

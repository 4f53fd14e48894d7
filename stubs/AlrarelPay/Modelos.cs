// Stand-in for the maker's AlrarelPay.Api client library: the models and the API error that 033's
// Pix screens and PixUtils use (only those members).
using System;

namespace AlrarelPay.Api.Client
{
    /// <summary>An error answer of the Pix service: its HTTP status and its JSON body.</summary>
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

    /// <summary>The store's credentials at the Pix service.</summary>
    public class Configuration
    {
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }
}

namespace AlrarelPay.Api.Model
{
    public enum PixTransactionStatus
    {
        Pending,
        Approved,
        Canceled,
        Refunded
    }

    /// <summary>A Pix charge (paid by a customer into the store's account) or a transfer out.</summary>
    public class PixTransaction
    {
        public int? Id { get; set; }
        public double? Amount { get; set; }
        public PixTransactionStatus Status { get; set; }
        public string BankAccountId { get; set; }
        public string Description { get; set; }
        /// <summary>The Pix copy-and-paste code the customer pays.</summary>
        public string QrCode { get; set; }
        /// <summary>The receipt text, once the transaction is done.</summary>
        public string Receipt { get; set; }
        public DateTime? CreatedAt { get; set; }
    }

    public class PixTransactionCreate
    {
        public double? Amount { get; set; }
        public string BankAccountId { get; set; }
        public string Description { get; set; }
    }

    /// <summary>An account of the store at the service, where charges are paid.</summary>
    public class BankAccount
    {
        public string Id { get; set; }
        public string BankName { get; set; }
        public string InstitutionName { get; set; }
    }

    /// <summary>An account registered for transfers out (cash-out).</summary>
    public class PixCashoutBank
    {
        public int? Id { get; set; }
        public string BankName { get; set; }
        public string Name { get; set; }
        public string AccountBranch { get; set; }
        public string AccountNumber { get; set; }
        public string AccountIdentifier { get; set; }
    }
}

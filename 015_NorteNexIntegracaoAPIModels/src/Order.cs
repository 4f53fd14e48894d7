namespace NorteNex.Integracao.API.Models
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// classe com dados do pędido
    /// </summary>
    public class Order
    {
        /// <summary>
        /// Every property maps from the API's JSON by name through Newtonsoft, so renaming one
        /// stops it from being filled.
        /// </summary>
        public string MerchantId { get; set; }
        public string Id { get; set; }
        public string ShortId { get; set; }
        /// <summary>
        /// This is kept as text rather than OrderStatus, so values this library does not know still
        /// deserialize.
        /// </summary>
        public string Status { get; set; }
        public OrderCustomer Customer { get; set; }
        public OrderDelivery Delivery { get; set; }
        public int PreparationTime { get; set; }
        public string Observation { get; set; }
        public List<OrderItem> Items { get; set; }
        /// <summary>
        /// The money fields are decimal so that amounts keep exact cents. They are read as sent and
        /// not recomputed here, so Total is not checked against Subtotal, Discount, Addition and
        /// DeliveryFee.
        /// </summary>
        public decimal Subtotal { get; set; }
        public decimal Discount { get; set; }
        public string DiscountCouponCode { get; set; }
        public decimal Addition { get; set; }
        public decimal DeliveryFee { get; set; }
        public decimal Total { get; set; }
        /// <summary>
        /// This can hold more than one payment for the same order.
        /// </summary>
        public List<OrderPayment> Payments { get; set; }

        /// <summary>
        /// Todo e qualquer data/hora dos campos aqui serão em Brasília como referência, 
        /// por convenção não irá conter o dado UTC-3, podendo ser ajustado caso haja, 
        /// mas por baixo dos panos, todos os sistemas mais comuns atuais trabalham com Z como fuso-horário, 
        /// ou seja, será por padrão no horario referênte ao fuso-horário de Brasília.
        /// </summary>
        public DateTimeOffset CreatedAt { get; set; }

        /// <summary>
        /// Todo e qualquer data/hora dos campos aqui serão em Brasília como referência, 
        /// por convenção não irá conter o dado UTC-3, podendo ser ajustado caso haja, 
        /// mas por baixo dos panos, todos os sistemas mais comuns atuais trabalham com Z como fuso-horário, 
        /// ou seja, será por padrão no horario referênte ao fuso-horário de Brasília.
        /// </summary>
        public DateTime? IntegratedAt { get; set; }

        /// <summary>
        /// Todo e qualquer data/hora dos campos aqui serão em Brasília como referência, 
        /// por convenção não irá conter o dado UTC-3, podendo ser ajustado caso haja, 
        /// mas por baixo dos panos, todos os sistemas mais comuns atuais trabalham com Z como fuso-horário, 
        /// ou seja, será por padrão no horario referênte ao fuso-horário de Brasília.
        /// </summary>
        public DateTime? ConfirmedAt { get; set; }

        /// <summary>
        /// Todo e qualquer data/hora dos campos aqui serão em Brasília como referência, 
        /// por convenção não irá conter o dado UTC-3, podendo ser ajustado caso haja, 
        /// mas por baixo dos panos, todos os sistemas mais comuns atuais trabalham com Z como fuso-horário, 
        /// ou seja, será por padrão no horario referênte ao fuso-horário de Brasília.
        /// </summary>
        public DateTime? ReadyAt { get; set; }

        /// <summary>
        /// Todo e qualquer data/hora dos campos aqui serão em Brasília como referência, 
        /// por convenção não irá conter o dado UTC-3, podendo ser ajustado caso haja, 
        /// mas por baixo dos panos, todos os sistemas mais comuns atuais trabalham com Z como fuso-horário, 
        /// ou seja, será por padrão no horario referênte ao fuso-horário de Brasília.
        /// </summary>
        public DateTime? DispatchedAt { get; set; }

        /// <summary>
        /// Todo e qualquer data/hora dos campos aqui serão em Brasília como referência, 
        /// por convenção não irá conter o dado UTC-3, podendo ser ajustado caso haja, 
        /// mas por baixo dos panos, todos os sistemas mais comuns atuais trabalham com Z como fuso-horário, 
        /// ou seja, será por padrão no horario referênte ao fuso-horário de Brasília.
        /// </summary>
        public DateTimeOffset UpdatedAt { get; set; }

        /// <summary>
        /// Todo e qualquer data/hora dos campos aqui serão em Brasília como referência, 
        /// por convenção não irá conter o dado UTC-3, podendo ser ajustado caso haja, 
        /// mas por baixo dos panos, todos os sistemas mais comuns atuais trabalham com Z como fuso-horário, 
        /// ou seja, será por padrão no horario referênte ao fuso-horário de Brasília.
        /// </summary>
        public DateTime? CanceledAt { get; set; }

        /// <summary>
        /// This is expected only on cancelled orders and is null when absent.
        /// </summary>
        public OrderCancellation Cancellation { get; set; }
        public OrderRating Rating { get; set; }
    }
}

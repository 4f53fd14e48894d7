// Stand-in for the maker's AlrarelQueroBonus client: the customers' endpoints 033's QueroBonusUtil
// calls, answered from the programme kept in memory (Programa).
using System;
using System.Collections.Generic;
using System.Linq;
using AlrarelQueroBonus.Client;
using AlrarelQueroBonus.Model;

namespace AlrarelQueroBonus.Api
{
    public class CustomersApi
    {
        /// <summary>Wrong verification codes allowed before the code is blocked.</summary>
        public const int TentativasMaximas = 3;

        private static readonly Random Sorteio = new Random();

        public CustomersApi(Configuration configuration)
        {
            Configuration = configuration;
        }

        public Configuration Configuration { get; }

        /// <summary>The customer with all the given fields (404 when none).</summary>
        public CustomerInfo GetCustomer(string cpf = null, string email = null, string phoneDdd = null, string phoneNumber = null)
        {
            lock (Programa.Trava)
            {
                var c = Programa.Clientes.FirstOrDefault(x =>
                    (string.IsNullOrEmpty(cpf) || Digitos(x.Cpf) == Digitos(cpf)) &&
                    (string.IsNullOrEmpty(phoneDdd) || x.PhoneDdd == phoneDdd) &&
                    (string.IsNullOrEmpty(phoneNumber) || x.PhoneNumber == phoneNumber));
                if (c == null || (string.IsNullOrEmpty(cpf) && string.IsNullOrEmpty(phoneDdd) && string.IsNullOrEmpty(phoneNumber)))
                    throw Programa.Erro(404, "Customer not found");
                return c;
            }
        }

        /// <summary>Registers the customer; a CPF or phone already in the programme is refused (422).</summary>
        public CustomerInfo CreateCustomer(CustomerCreate body)
        {
            lock (Programa.Trava)
            {
                if (string.IsNullOrEmpty(body.PhoneDdd) || string.IsNullOrEmpty(body.PhoneNumber))
                    throw Programa.Erro(422, "Validation failed", "phone", "Required");
                if (!string.IsNullOrEmpty(body.Cpf) && Programa.Clientes.Any(x => Digitos(x.Cpf) == Digitos(body.Cpf)))
                    throw Programa.Erro(422, "Validation failed", "cpf", "Already exists");
                if (Programa.Clientes.Any(x => x.PhoneDdd == body.PhoneDdd && x.PhoneNumber == body.PhoneNumber))
                    throw Programa.Erro(422, "Validation failed", "phone", "Already exists");
                var c = new CustomerInfo { Id = Programa.NovoId(), Name = body.Name, Cpf = body.Cpf, PhoneDdd = body.PhoneDdd, PhoneNumber = body.PhoneNumber };
                Programa.Clientes.Add(c);
                return c;
            }
        }

        /// <summary>Sends a new six-digit verification code by SMS to the customer's phone.</summary>
        public CustomerCodeSend SendVerificationCode(int customerId)
        {
            lock (Programa.Trava)
            {
                var c = Programa.Cliente(customerId);
                string codigo = Sorteio.Next(0, 1000000).ToString("000000");
                Programa.Codigos[customerId] = new Programa.Verificacao { Codigo = codigo };
                string fone = c.PhoneDdd + c.PhoneNumber;
                Programa.Sms.Add(new KeyValuePair<string, string>(fone, "QueroBonus: seu codigo de verificacao e " + codigo));
                return new CustomerCodeSend { CustomerId = customerId, Phone = fone, SentAt = DateTime.Now };
            }
        }

        /// <summary>
        /// The customer's unused coupons still in date. With a verification code, it must be the last
        /// one sent (400 when wrong, 429 once the attempts are used up).
        /// </summary>
        public List<CustomerCoupon> GetValidCoupons(int customerId, string verificationCode)
        {
            lock (Programa.Trava)
            {
                Programa.Cliente(customerId);
                if (!string.IsNullOrEmpty(verificationCode)) Verificar(customerId, verificationCode);
                return Programa.Cupons.Where(x => x.ClienteId == customerId && !x.Usado && x.Validade.Date >= DateTime.Today)
                    .Select(x => x.Modelo()).ToList();
            }
        }

        /// <summary>
        /// Tells the programme of a purchase; the coupon given is used up on it (it must be the
        /// customer's, valid, and the purchase before its discount at least its minimum).
        /// </summary>
        public Order CreateOrder(OrderCreate body)
        {
            lock (Programa.Trava)
            {
                Programa.Cliente(body.CustomerId.GetValueOrDefault());
                double valor = body.Value.GetValueOrDefault();
                double desconto = 0;
                if (body.CouponId.HasValue)
                {
                    if (!string.IsNullOrEmpty(body.Code)) Verificar(body.CustomerId.Value, body.Code);
                    var cupom = Programa.Cupons.FirstOrDefault(x => x.Id == body.CouponId && x.ClienteId == body.CustomerId);
                    if (cupom == null) throw Programa.Erro(404, "Coupon not found");
                    if (cupom.Usado) throw Programa.Erro(422, "Validation failed", "coupon_id", "Already used");
                    if (cupom.Validade.Date < DateTime.Today) throw Programa.Erro(422, "Validation failed", "coupon_id", "Expired");
                    if (valor + cupom.Valor < cupom.Minimo) throw Programa.Erro(422, "Validation failed", "value", "Less than the coupon minimum order value");
                    cupom.Usado = true;
                    desconto = cupom.Valor;
                }
                var pedido = new Order { Id = Programa.NovoId(), CustomerId = body.CustomerId, Value = valor, CouponId = body.CouponId, Discount = desconto, ExternalId = body.ExternalId };
                Programa.Pedidos.Add(pedido);
                return pedido;
            }
        }

        private static void Verificar(int customerId, string codigo)
        {
            if (!Programa.Codigos.TryGetValue(customerId, out var v)) throw Programa.Erro(400, "Invalid verification code");
            if (v.Tentativas >= TentativasMaximas) throw Programa.Erro(429, "Number of attempts exceeded");
            if (v.Codigo != codigo.Trim())
            {
                v.Tentativas++;
                throw Programa.Erro(v.Tentativas >= TentativasMaximas ? 429 : 400, v.Tentativas >= TentativasMaximas ? "Number of attempts exceeded" : "Invalid verification code");
            }
        }

        private static string Digitos(string s) => new string((s ?? "").Where(char.IsDigit).ToArray());
    }
}

// Stand-in for the maker's AlrarelQueroBonus client library (the QueroBonus loyalty programme's
// customers, verification codes and coupons), which no registry serves. The programme is kept in
// memory in this process: a test (or the program's start) puts customers and coupons in through
// Programa, CustomersApi answers as the service would (404 for an unknown customer, 422 for a CPF
// or phone already registered, 400/429 for a wrong verification code), and an SMS sent with a
// verification code lands in Programa.Sms.
using System;
using System.Collections.Generic;
using System.Linq;
using AlrarelQueroBonus.Client;
using AlrarelQueroBonus.Model;
using Newtonsoft.Json.Linq;

namespace AlrarelQueroBonus
{
    public static class Programa
    {
        internal static readonly object Trava = new object();
        internal static readonly List<CustomerInfo> Clientes = new List<CustomerInfo>();
        internal static readonly List<Cupom> Cupons = new List<Cupom>();
        internal static readonly Dictionary<int, Verificacao> Codigos = new Dictionary<int, Verificacao>();
        internal static readonly List<Order> Pedidos = new List<Order>();
        private static int proximoId = 1;

        /// <summary>Each SMS the programme sent: (phone "DDD+number", text).</summary>
        public static readonly List<KeyValuePair<string, string>> Sms = new List<KeyValuePair<string, string>>();

        internal static int NovoId() => proximoId++;

        /// <summary>Registers a customer in the programme and returns it with its id.</summary>
        public static CustomerInfo AdicionarCliente(string nome, string cpf, string ddd, string fone)
        {
            lock (Trava)
            {
                var c = new CustomerInfo { Id = NovoId(), Name = nome, Cpf = cpf, PhoneDdd = ddd, PhoneNumber = fone };
                Clientes.Add(c);
                return c;
            }
        }

        /// <summary>Gives the customer a coupon of the value, usable on orders from the minimum, until the date.</summary>
        public static CustomerCoupon AdicionarCupom(int clienteId, double valor, double pedidoMinimo, DateTime validade)
        {
            lock (Trava)
            {
                var cupom = new Cupom { Id = NovoId(), ClienteId = clienteId, Valor = valor, Minimo = pedidoMinimo, Validade = validade };
                Cupons.Add(cupom);
                return cupom.Modelo();
            }
        }

        /// <summary>The purchases told to the programme.</summary>
        public static List<Order> PedidosRecebidos()
        {
            lock (Trava) return Pedidos.ToList();
        }

        internal static CustomerInfo Cliente(int id)
        {
            var c = Clientes.FirstOrDefault(x => x.Id == id);
            if (c == null) throw Erro(404, "Customer not found");
            return c;
        }

        /// <summary>An error answer as the service's JSON body: {"message", "errors": {field: [..]}}.</summary>
        internal static ApiException Erro(int status, string mensagem, string campo = null, string erro = null)
        {
            var corpo = new JObject { ["message"] = mensagem };
            if (campo != null) corpo["errors"] = new JObject { [campo] = new JArray(erro) };
            return new ApiException(status, "Error calling QueroBonus: " + mensagem, corpo.ToString(Newtonsoft.Json.Formatting.None));
        }

        internal class Cupom
        {
            public int Id, ClienteId;
            public double Valor, Minimo;
            public DateTime Validade;
            public bool Usado;

            public CustomerCoupon Modelo() => new CustomerCoupon { Id = Id, Value = Valor, MinOrderValue = Minimo, DueDate = Validade };
        }

        internal class Verificacao
        {
            public string Codigo;
            public int Tentativas;
        }
    }
}

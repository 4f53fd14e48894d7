// Stand-in for the maker's AlrarelPay.Api client library (the AlrarelPay Pix service), which no
// registry serves. The service is kept in memory in this process: a test puts the store's accounts
// and cash-out accounts in through Conta, PixApi answers as the service would (charges pending
// until paid, 404 for an unknown transaction or account, 422 for an amount not above zero or a
// refund of more than was paid), and Conta.Pagar plays the customer paying a charge from a bank app.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using AlrarelPay.Api.Client;
using AlrarelPay.Api.Model;
using Newtonsoft.Json.Linq;

namespace AlrarelPay.Api
{
    public static class Conta
    {
        internal static readonly object Trava = new object();
        internal static readonly List<BankAccount> Contas = new List<BankAccount>();
        internal static readonly List<PixCashoutBank> ContasCashout = new List<PixCashoutBank>();
        internal static readonly List<PixTransaction> Transacoes = new List<PixTransaction>();
        private static int proximoId = 1;

        internal static int NovoId() => proximoId++;

        public static BankAccount AdicionarConta(string banco, string instituicao)
        {
            lock (Trava)
            {
                var c = new BankAccount { Id = Guid.NewGuid().ToString("N"), BankName = banco, InstitutionName = instituicao };
                Contas.Add(c);
                return c;
            }
        }

        public static PixCashoutBank AdicionarContaCashout(string banco, string titular, string agencia, string numero, string documento)
        {
            lock (Trava)
            {
                var c = new PixCashoutBank { Id = NovoId(), BankName = banco, Name = titular, AccountBranch = agencia, AccountNumber = numero, AccountIdentifier = documento };
                ContasCashout.Add(c);
                return c;
            }
        }

        /// <summary>The customer pays the pending charge: it becomes Approved with its receipt.</summary>
        public static void Pagar(int transacaoId)
        {
            lock (Trava)
            {
                var t = Transacao(transacaoId);
                if (t.Status != PixTransactionStatus.Pending) throw Erro(422, "Transaction is not pending");
                t.Status = PixTransactionStatus.Approved;
                t.Receipt = Comprovante("PAGAMENTO PIX RECEBIDO", t);
            }
        }

        /// <summary>The transaction as the service holds it (a copy).</summary>
        public static PixTransaction Consultar(int transacaoId)
        {
            lock (Trava) return Copia(Transacao(transacaoId));
        }

        internal static PixTransaction Transacao(int id)
        {
            var t = Transacoes.FirstOrDefault(x => x.Id == id);
            if (t == null) throw Erro(404, "Transaction not found");
            return t;
        }

        internal static PixTransaction Copia(PixTransaction t) => new PixTransaction
        {
            Id = t.Id, Amount = t.Amount, Status = t.Status, BankAccountId = t.BankAccountId, Description = t.Description,
            QrCode = t.QrCode, Receipt = t.Receipt, CreatedAt = t.CreatedAt
        };

        internal static string Comprovante(string titulo, PixTransaction t)
        {
            var conta = Contas.FirstOrDefault(c => c.Id == t.BankAccountId);
            return titulo + "\n" +
                   "Transacao: " + t.Id + "\n" +
                   "Valor: R$ " + t.Amount.GetValueOrDefault().ToString("N2", new CultureInfo("pt-BR")) + "\n" +
                   (conta != null ? "Conta: " + conta.BankName + "\n" : "") +
                   (string.IsNullOrEmpty(t.Description) ? "" : t.Description + "\n") +
                   DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss");
        }

        /// <summary>An error answer as the service's JSON body: {"message"}.</summary>
        internal static ApiException Erro(int status, string mensagem)
        {
            var corpo = new JObject { ["message"] = mensagem };
            return new ApiException(status, "Error calling AlrarelPay: " + mensagem, corpo.ToString(Newtonsoft.Json.Formatting.None));
        }
    }
}

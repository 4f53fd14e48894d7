// Stand-in for the maker's AlrarelPay.Api client: the Pix endpoints 033's PixUtils calls,
// answered from the service kept in memory (Conta).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using AlrarelPay.Api.Client;
using AlrarelPay.Api.Model;

namespace AlrarelPay.Api.Api
{
    public class PixApi
    {
        public PixApi(Configuration configuration)
        {
            Configuration = configuration;
        }

        public Configuration Configuration { get; }

        public List<BankAccount> GetBankAccounts()
        {
            lock (Conta.Trava) return Conta.Contas.ToList();
        }

        public List<PixCashoutBank> GetCashoutBanks()
        {
            lock (Conta.Trava) return Conta.ContasCashout.ToList();
        }

        /// <summary>A charge into the account, pending until the customer pays it.</summary>
        public PixTransaction CreateTransaction(PixTransactionCreate body)
        {
            lock (Conta.Trava)
            {
                if (body.Amount.GetValueOrDefault() <= 0) throw Conta.Erro(422, "Amount must be greater than zero");
                if (!Conta.Contas.Any(c => c.Id == body.BankAccountId)) throw Conta.Erro(404, "Bank account not found");
                var t = new PixTransaction
                {
                    Id = Conta.NovoId(), Amount = Math.Round(body.Amount.Value, 2), Status = PixTransactionStatus.Pending,
                    BankAccountId = body.BankAccountId, Description = body.Description, CreatedAt = DateTime.Now
                };
                t.QrCode = "alrarelpay:pix?tx=" + t.Id + "&amount=" + t.Amount.Value.ToString("0.00", CultureInfo.InvariantCulture);
                Conta.Transacoes.Add(t);
                return Conta.Copia(t);
            }
        }

        public PixTransaction GetTransaction(int id)
        {
            lock (Conta.Trava) return Conta.Copia(Conta.Transacao(id));
        }

        /// <summary>
        /// Undoes a transaction: a pending charge is cancelled; a paid one is refunded (the amount
        /// may not exceed what was paid).
        /// </summary>
        public PixTransaction RefundTransaction(int id, double amount, string message)
        {
            lock (Conta.Trava)
            {
                var t = Conta.Transacao(id);
                if (t.Status == PixTransactionStatus.Pending)
                {
                    t.Status = PixTransactionStatus.Canceled;
                }
                else if (t.Status == PixTransactionStatus.Approved)
                {
                    if (amount <= 0 || amount > t.Amount.GetValueOrDefault() + 0.001) throw Conta.Erro(422, "Invalid refund amount");
                    t.Status = PixTransactionStatus.Refunded;
                    t.Receipt = Conta.Comprovante("ESTORNO PIX", t) + (string.IsNullOrEmpty(message) ? "" : "\n" + message);
                }
                else
                {
                    throw Conta.Erro(422, "Transaction already " + t.Status.ToString().ToLowerInvariant());
                }
                return Conta.Copia(t);
            }
        }

        /// <summary>A transfer out of the store's balance to a registered cash-out account.</summary>
        public PixTransaction Cashout(int bankId, double amount, string message)
        {
            lock (Conta.Trava)
            {
                if (amount <= 0) throw Conta.Erro(422, "Amount must be greater than zero");
                var banco = Conta.ContasCashout.FirstOrDefault(b => b.Id == bankId);
                if (banco == null) throw Conta.Erro(404, "Cashout bank not found");
                var t = new PixTransaction
                {
                    Id = Conta.NovoId(), Amount = Math.Round(amount, 2), Status = PixTransactionStatus.Approved,
                    Description = message, CreatedAt = DateTime.Now
                };
                t.Receipt = Conta.Comprovante("TRANSFERENCIA PIX", t) + "\nPara: " + banco.Name + " - " + banco.BankName;
                Conta.Transacoes.Add(t);
                return Conta.Copia(t);
            }
        }
    }
}

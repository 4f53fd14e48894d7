// Stand-in for the TEF discado payment manager program (the "Gerenciador Padrão"). It watches the
// request folder for intpos.001 (lines "NNN-NNN = value"), acknowledges each request with
// intpos.sts in the response folder and answers it with intpos.001 there (written under a temporary
// name and moved). Operations: ATV (acknowledge only), CRT (sale), CNF/NCN (confirm or undo the
// last sale, acknowledge only), CNC (cancel a confirmed sale by network, NSU and amount), ADM
// (summary of the confirmed sales). A sale is approved when the card presented at the manager
// (Cartao) passes the Luhn check, and declined (009-000 other than 0, 030-000 the reason) otherwise.
// Tests start it in-process on their folders; by hand: TefDiscadoHost.exe <request folder> <response folder>.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;

namespace TefDiscadoHost
{
    public sealed class GerenciadorPadrao : IDisposable
    {
        class Venda { public string Rede, Nsu, Valor; public bool Confirmada, Cancelada; }

        static readonly Encoding Latin1 = Encoding.GetEncoding("ISO-8859-1");
        readonly string requisicao, resposta;
        readonly List<Venda> vendas = new List<Venda>();
        Venda pendente;
        long nsu = 5000;
        volatile bool parar;
        readonly Thread laco;

        /// <summary>The card the customer presents at the manager for the next sales.</summary>
        public string Cartao { get; set; } = "4111111111111111";

        /// <summary>Every request read, in order (its fields).</summary>
        public List<Dictionary<string, string>> Requisicoes { get; } = new List<Dictionary<string, string>>();

        public GerenciadorPadrao(string pastaRequisicao, string pastaResposta)
        {
            requisicao = pastaRequisicao; resposta = pastaResposta;
            Directory.CreateDirectory(requisicao); Directory.CreateDirectory(resposta);
            laco = new Thread(Atender) { IsBackground = true };
            laco.Start();
        }

        void Atender()
        {
            var arquivo = Path.Combine(requisicao, "intpos.001");
            while (!parar)
            {
                if (!File.Exists(arquivo)) { Thread.Sleep(50); continue; }
                Dictionary<string, string> campos;
                try { campos = Ler(arquivo); File.Delete(arquivo); }
                catch (IOException) { Thread.Sleep(50); continue; }
                lock (Requisicoes) Requisicoes.Add(campos);
                var operacao = Valor(campos, "000-000");
                var id = Valor(campos, "001-000");
                Escrever("intpos.sts", new[] { ("000-000", operacao), ("001-000", id), ("999-999", "0") });
                var campos_resposta = Processar(operacao, campos);
                if (campos_resposta != null) Escrever("intpos.001", campos_resposta);
            }
        }

        static string Valor(Dictionary<string, string> campos, string chave) => campos.TryGetValue(chave, out var v) ? v : "";

        static Dictionary<string, string> Ler(string arquivo)
        {
            var campos = new Dictionary<string, string>();
            foreach (var linha in File.ReadAllLines(arquivo, Latin1))
            {
                var igual = linha.IndexOf('=');
                if (igual > 0) campos[linha.Substring(0, igual).Trim()] = linha.Substring(igual + 1).Trim();
            }
            return campos;
        }

        void Escrever(string nome, IEnumerable<(string, string)> campos)
        {
            var temporario = Path.Combine(resposta, nome + ".tmp");
            File.WriteAllLines(temporario, campos.Select(c => c.Item1 + " = " + c.Item2), Latin1);
            var destino = Path.Combine(resposta, nome);
            if (File.Exists(destino)) File.Delete(destino);
            File.Move(temporario, destino);
        }

        static bool Luhn(string numero)
        {
            if (numero == null || numero.Length < 13 || numero.Length > 19 || !numero.All(char.IsDigit)) return false;
            int soma = 0; bool dobra = false;
            for (int i = numero.Length - 1; i >= 0; i--)
            {
                int d = numero[i] - '0';
                if (dobra) { d *= 2; if (d > 9) d -= 9; }
                soma += d; dobra = !dobra;
            }
            return soma % 10 == 0;
        }

        static string Reais(string centavos) =>
            (long.Parse(string.IsNullOrEmpty(centavos) ? "0" : centavos, CultureInfo.InvariantCulture) / 100m).ToString("0.00", new CultureInfo("pt-BR"));

        List<(string, string)> Processar(string operacao, Dictionary<string, string> campos)
        {
            var id = Valor(campos, "001-000");
            var agora = DateTime.Now;
            var r = new List<(string, string)> { ("000-000", operacao), ("001-000", id) };
            switch (operacao)
            {
                case "ATV":
                    return null;
                case "CNF":
                case "NCN":
                    var venda = vendas.LastOrDefault(v => v.Nsu == Valor(campos, "012-000") && v.Rede == Valor(campos, "010-000"));
                    if (venda != null && !venda.Confirmada)
                    {
                        if (operacao == "CNF") venda.Confirmada = true; else venda.Cancelada = true;
                    }
                    return null;
                case "CRT":
                {
                    var valor = Valor(campos, "003-000");
                    r.Add(("002-000", Valor(campos, "002-000")));
                    r.Add(("003-000", valor));
                    if (!Luhn(Cartao) || long.Parse(valor, CultureInfo.InvariantCulture) <= 0)
                    {
                        r.Add(("009-000", "5"));
                        r.Add(("028-000", "0"));
                        r.Add(("030-000", "TRANSACAO NEGADA: CARTAO INVALIDO"));
                        break;
                    }
                    var numero = (++nsu).ToString("000000");
                    pendente = new Venda { Rede = "REDE STAND-IN", Nsu = numero, Valor = valor };
                    vendas.Add(pendente);
                    var comprovante = new[] { "VENDA CREDITO", "CARTAO ****" + Cartao.Substring(Cartao.Length - 4), "VALOR R$ " + Reais(valor), "NSU: " + numero };
                    Aprovado(r, numero, agora, comprovante, "TRANSACAO APROVADA");
                    r.Add(("010-000", "REDE STAND-IN"));
                    r.Add(("011-000", "10"));
                    r.Add(("013-000", (nsu * 7919 % 1000000).ToString("000000")));
                    break;
                }
                case "CNC":
                {
                    var valor = Valor(campos, "003-000");
                    var original = vendas.FirstOrDefault(v => v.Confirmada && !v.Cancelada && v.Nsu == Valor(campos, "012-000") &&
                                                              v.Rede == Valor(campos, "010-000") && long.Parse(v.Valor) == long.Parse(valor == "" ? "0" : valor));
                    r.Add(("003-000", valor));
                    if (original == null)
                    {
                        r.Add(("009-000", "11"));
                        r.Add(("028-000", "0"));
                        r.Add(("030-000", "TRANSACAO ORIGINAL NAO ENCONTRADA"));
                        break;
                    }
                    original.Cancelada = true;
                    var numero = (++nsu).ToString("000000");
                    Aprovado(r, numero, agora, new[] { "CANCELAMENTO", "NSU ORIGINAL: " + original.Nsu, "VALOR R$ " + Reais(valor) }, "CANCELAMENTO APROVADO");
                    r.Add(("025-000", original.Nsu));
                    break;
                }
                case "ADM":
                {
                    var ativas = vendas.Where(v => v.Confirmada && !v.Cancelada).ToList();
                    var total = ativas.Sum(v => long.Parse(v.Valor)).ToString();
                    Aprovado(r, (++nsu).ToString("000000"), agora, new[] { "RESUMO DE VENDAS", "VENDAS: " + ativas.Count, "TOTAL R$ " + Reais(total) }, "OPERACAO ADMINISTRATIVA CONCLUIDA");
                    break;
                }
                default:
                    r.Add(("009-000", "1"));
                    r.Add(("030-000", "OPERACAO NAO SUPORTADA"));
                    break;
            }
            r.Add(("999-999", "0"));
            return r;
        }

        static void Aprovado(List<(string, string)> r, string numero, DateTime agora, string[] comprovante, string mensagem)
        {
            r.Add(("009-000", "0"));
            r.Add(("012-000", numero));
            r.Add(("022-000", agora.ToString("ddMMyyyy")));
            r.Add(("023-000", agora.ToString("HHmmss")));
            r.Add(("027-000", "1" + numero));
            r.Add(("028-000", comprovante.Length.ToString()));
            for (int i = 0; i < comprovante.Length; i++) r.Add(("029-" + (i + 1).ToString("000"), "\"" + comprovante[i] + "\""));
            r.Add(("030-000", mensagem));
            r.Add(("712-000", (comprovante.Length + 1).ToString()));
            r.Add(("713-001", "\"VIA CLIENTE\""));
            for (int i = 0; i < comprovante.Length; i++) r.Add(("713-" + (i + 2).ToString("000"), "\"" + comprovante[i] + "\""));
            r.Add(("714-000", (comprovante.Length + 1).ToString()));
            r.Add(("715-001", "\"VIA ESTABELECIMENTO\""));
            for (int i = 0; i < comprovante.Length; i++) r.Add(("715-" + (i + 2).ToString("000"), "\"" + comprovante[i] + "\""));
        }

        public void Dispose() { parar = true; laco.Join(1000); }

        static void Main(string[] args)
        {
            if (args.Length < 2) { Console.Error.WriteLine("TefDiscadoHost <request folder> <response folder>"); return; }
            using (new GerenciadorPadrao(args[0], args[1]))
            {
                Console.WriteLine("Gerenciador Padrão (stand-in) on " + args[0] + " -> " + args[1] + "; Enter ends.");
                Console.ReadLine();
            }
        }
    }
}

// Stand-in for the VendaMais discount-coupon service that 033's VendasMaisUtil calls (on the
// closing screen's coupon dialog). HttpListener on 127.0.0.1, coupons kept in memory, loaded from a
// JSON data file (vendamais.json beside it: "empresas", the company ids that may sign in, and
// "cupons"):
//   POST auth/token             {"company_id"}                  -> 200 {"token"} | 401 {"error"}
//   POST coupons/verify         {"code","order_value","new_customer","customer_id"} -> 200 {"data":{...}} | 4xx {"error"}
//   POST coupons/redeem         (same body)                     -> 201 {"id",...} (the redemption) | 4xx {"error"}
//   DELETE coupons/redeem/{id}                                  -> 204 | 404/422 {"error"}
// coupons/* need "Authorization: Bearer <token>" (401 otherwise). A coupon is refused when it is
// unknown or of another company (404), expired, below its minimum order, for first purchases only
// and the customer is said not to be new, or used up (422).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace VendaMais
{
    public class ServidorVendaMais : ServidorHttp
    {
        private readonly HashSet<string> empresas = new HashSet<string>();
        private readonly List<JObject> cupons = new List<JObject>();
        private readonly Dictionary<string, string> tokens = new Dictionary<string, string>();
        private readonly Dictionary<string, JObject> resgates = new Dictionary<string, JObject>();

        public ServidorVendaMais(int porta, string arquivoDados = null) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/";
            var dados = JObject.Parse(File.ReadAllText(arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vendamais.json")));
            foreach (var e in dados["empresas"] ?? new JArray()) empresas.Add((string)e);
            foreach (JObject c in dados["cupons"] ?? new JArray()) cupons.Add(c);
        }

        /// <summary>The service's base address, for MireriaConfig.CupomDescontoVendaMais_Url.</summary>
        public string Url { get; }

        /// <summary>The redemptions not reversed, by id.</summary>
        public IList<JObject> Resgates
        {
            get { lock (trava) return resgates.Values.ToList(); }
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            string caminho = ctx.Request.Url.AbsolutePath.Trim('/');
            string metodo = ctx.Request.HttpMethod;
            lock (trava)
            {
                if (metodo == "POST" && caminho == "auth/token")
                {
                    string empresa = (string)Corpo(ctx)["company_id"];
                    if (string.IsNullOrEmpty(empresa) || !empresas.Contains(empresa))
                    {
                        Escrever(ctx, 401, new JObject { ["error"] = "Empresa não autorizada." });
                        return;
                    }
                    string token = Guid.NewGuid().ToString("N");
                    tokens[token] = empresa;
                    Escrever(ctx, 200, new JObject { ["token"] = token });
                    return;
                }

                string auth = ctx.Request.Headers["Authorization"] ?? "";
                if (!auth.StartsWith("Bearer ") || !tokens.TryGetValue(auth.Substring(7).Trim(), out string empresaToken))
                {
                    Escrever(ctx, 401, new JObject { ["error"] = "Token inválido." });
                    return;
                }

                if (metodo == "POST" && (caminho == "coupons/verify" || caminho == "coupons/redeem"))
                {
                    JObject pedido = Corpo(ctx);
                    JObject cupom = cupons.FirstOrDefault(c => string.Equals((string)c["code"], ((string)pedido["code"] ?? "").Trim(), StringComparison.OrdinalIgnoreCase)
                                                               && (string)c["company_id"] == empresaToken);
                    string recusa = cupom == null ? null : Recusa(cupom, pedido);
                    if (cupom == null)
                        Escrever(ctx, 404, new JObject { ["error"] = "Cupom não encontrado." });
                    else if (recusa != null)
                        Escrever(ctx, 422, new JObject { ["error"] = recusa });
                    else if (caminho == "coupons/verify")
                        Escrever(ctx, 200, new JObject { ["data"] = Dados(cupom) });
                    else
                    {
                        var resgate = Dados(cupom);
                        resgate["id"] = Guid.NewGuid().ToString("N");
                        resgate["customer_id"] = pedido["customer_id"];
                        resgate["order_value"] = pedido["order_value"];
                        resgates[(string)resgate["id"]] = resgate;
                        cupom["used"] = (int?)cupom["used"] + 1 ?? 1;
                        Escrever(ctx, 201, resgate);
                    }
                    return;
                }

                if (metodo == "DELETE" && caminho.StartsWith("coupons/redeem/"))
                {
                    string id = caminho.Substring("coupons/redeem/".Length);
                    if (!resgates.TryGetValue(id, out JObject resgate))
                    {
                        Escrever(ctx, 404, new JObject { ["error"] = "Resgate não encontrado." });
                        return;
                    }
                    resgates.Remove(id);
                    var cupom = cupons.First(c => (string)c["code"] == (string)resgate["code"]);
                    cupom["used"] = Math.Max(0, ((int?)cupom["used"] ?? 0) - 1);
                    Escrever(ctx, 204, (string)null);
                    return;
                }

                Escrever(ctx, 404, new JObject { ["error"] = "Não encontrado." });
            }
        }

        private static JObject Corpo(HttpListenerContext ctx)
        {
            string texto = LerCorpo(ctx.Request);
            return string.IsNullOrWhiteSpace(texto) ? new JObject() : JObject.Parse(texto);
        }

        private static string Recusa(JObject cupom, JObject pedido)
        {
            var validade = DateTime.ParseExact((string)cupom["expires_at"], "yyyy-MM-dd", CultureInfo.InvariantCulture);
            if (validade < DateTime.Today) return "Cupom expirado.";
            double minimo = (double?)cupom["min_order_value"] ?? 0;
            if (((double?)pedido["order_value"] ?? 0) < minimo)
                return "O valor mínimo do pedido para este cupom é R$ " + minimo.ToString("N2", new CultureInfo("pt-BR")) + ".";
            if (((bool?)cupom["first_purchase_only"] ?? false) && pedido["new_customer"] != null && !(bool)pedido["new_customer"])
                return "Cupom válido somente para a primeira compra.";
            int limite = (int?)cupom["usage_limit"] ?? 0;
            if (limite > 0 && ((int?)cupom["used"] ?? 0) >= limite) return "Cupom esgotado.";
            return null;
        }

        private static JObject Dados(JObject cupom) => new JObject
        {
            ["code"] = cupom["code"],
            ["discount_type"] = cupom["discount_type"],
            ["discount_value"] = cupom["discount_value"],
            ["min_order_value"] = cupom["min_order_value"],
            ["expires_at"] = cupom["expires_at"]
        };
    }
}

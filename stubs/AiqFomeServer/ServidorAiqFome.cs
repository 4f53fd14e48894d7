// Stand-in for the AiqFome marketplace API ("alfredo") that AiqFome.Api.Controller.ServiceController
// (001) calls. It answers on http://127.0.0.1:<port>/alfredo/ with the paths the client sends:
//   POST auth/token (Basic client header, JSON username/password) and POST auth/token/refresh
//   (RefreshToken header) give {"data":{access_token, refresh_token}};
//   GET store, POST store/open|close|stand-by {id};
//   GET orders (open orders: not cancelled, not ready), GET orders/cancelled, GET orders/{id},
//   POST orders/mark-as-read|mark-as-ready {order_id};
//   GET menu/{store}/categories, GET menu/{store}/categories/{id}/items,
//   PUT menu/{store}/items/{uuid}/toggle-status.
// Every other call needs "Authorization: Bearer <token>": a missing or unknown token gets 401
// "Unauthorized", an expired one 401 "Token is not active". Users, stores, menu and orders are
// loaded from a JSON data file (aiqfome.json beside it) and kept in memory (CancelarPedido cancels one
// as the customer or AiqFome would), so a status the client
// sets is what a later read returns. An unknown id gets 404, any other path 404.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace AiqFomeServer
{
    public class ServidorAiqFome : ServidorHttp
    {
        private readonly JObject dados;
        private readonly Dictionary<string, bool> tokens = new Dictionary<string, bool>(); // token -> still active
        private readonly HashSet<string> refreshTokens = new HashSet<string>();

        public ServidorAiqFome(int porta, string arquivoDados = null) : base(porta)
        {
            arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "aiqfome.json");
            dados = JsonConvert.DeserializeObject<JObject>(File.ReadAllText(arquivoDados, Encoding.UTF8),
                new JsonSerializerSettings { DateParseHandling = DateParseHandling.None });
            Url = "http://127.0.0.1:" + porta + "/alfredo/";
        }

        /// <summary>Base URL of the API, to put in ServiceController.UrlHomologacao / UrlProducao.</summary>
        public string Url { get; private set; }

        /// <summary>Each request received, as "METHOD /raw/path".</summary>
        public List<string> Requisicoes { get; } = new List<string>();

        /// <summary>Makes every access token given so far expire (they then get "Token is not active").</summary>
        public void ExpirarTokens()
        {
            lock (trava)
                foreach (var t in tokens.Keys.ToList()) tokens[t] = false;
        }

        /// <summary>The marketplace's side of a cancellation: the order leaves the open list for the cancelled one.</summary>
        public void CancelarPedido(string id, string motivo, string porQuem)
        {
            lock (trava)
            {
                var pedido = ((JArray)dados["pedidos"]).Cast<JObject>().Single(o => (string)o["id"] == id);
                pedido["is_cancelled"] = true;
                pedido["timeline"]["cancelled_at"] = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");
                pedido["cancellation"] = new JObject(new JProperty("reason", motivo), new JProperty("cancelled_by", porQuem));
            }
        }

        /// <summary>Forgets every refresh token, so a refresh is refused and a full login is needed.</summary>
        public void RevogarRefreshTokens()
        {
            lock (trava) refreshTokens.Clear();
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            string metodo = ctx.Request.HttpMethod;
            string caminho = ctx.Request.RawUrl.Split('?')[0];
            string corpo = LerCorpo(ctx.Request);
            int status;
            JToken resposta;
            lock (trava)
            {
                Requisicoes.Add(metodo + " " + caminho);
                // An order the data cannot answer for (an id that is no number, say) gets a 500: a request
                // left unanswered would hold the client, which waits with no time-out, for good.
                try { status = Rotear(metodo, caminho, ctx.Request.Headers, corpo, out resposta); }
                catch (Exception e) { status = Erro(500, "internal_error", e.Message, out resposta); }
            }

            Escrever(ctx, status, resposta);
        }

        private int Rotear(string metodo, string caminho, System.Collections.Specialized.NameValueCollection headers, string corpo, out JToken resposta)
        {
            if (!caminho.StartsWith("/alfredo/"))
                return Erro(404, "not_found", "Recurso não encontrado", out resposta);
            string[] p = caminho.Substring("/alfredo/".Length).Split('/');
            string rota = metodo + " " + string.Join("/", p);

            if (rota == "POST auth/token" || rota == "POST auth/token/refresh")
                return Token(rota.EndsWith("refresh"), headers, corpo, out resposta);

            string auth = headers["Authorization"] ?? "";
            string token = auth.StartsWith("Bearer ") ? auth.Substring(7) : "";
            if (!tokens.TryGetValue(token, out bool ativo))
                return Erro(401, "Unauthorized", "Unauthorized", out resposta);
            if (!ativo)
                return Erro(401, "Unauthorized", "Token is not active", out resposta);

            JObject body = string.IsNullOrEmpty(corpo) ? new JObject() : JObject.Parse(corpo);
            var lojas = (JArray)dados["lojas"];
            var pedidos = ((JArray)dados["pedidos"]).Cast<JObject>();

            if (rota == "GET store")
                return Ok(lojas, out resposta);
            if (metodo == "POST" && p.Length == 2 && p[0] == "store")
            {
                var estados = new Dictionary<string, string> { { "open", "open" }, { "close", "closed" }, { "stand-by", "stand-by" } };
                var loja = lojas.FirstOrDefault(l => (string)l["id"] == (string)body["id"]);
                if (!estados.ContainsKey(p[1])) return Erro(404, "not_found", "Recurso não encontrado", out resposta);
                if (loja == null) return Erro(404, "not_found", "Loja não encontrada", out resposta);
                loja["status"] = estados[p[1]];
                return Ok(loja, out resposta);
            }

            if (rota == "GET orders")
                return Ok(new JArray(pedidos.Where(o => !(bool)o["is_cancelled"] && !(bool)o["is_ready"]).Select(Resumo)), out resposta);
            if (rota == "GET orders/cancelled")
                return Ok(new JArray(pedidos.Where(o => (bool)o["is_cancelled"]).Select(o => new JObject(
                    new JProperty("order_id", int.Parse((string)o["id"])),
                    new JProperty("created_at", o["timeline"]["cancelled_at"]),
                    new JProperty("reason", o["cancellation"]?["reason"]),
                    new JProperty("cancelled_by", o["cancellation"]?["cancelled_by"])))), out resposta);
            if (rota == "POST orders/mark-as-read" || rota == "POST orders/mark-as-ready")
            {
                var pedido = pedidos.FirstOrDefault(o => (string)o["id"] == (string)body["order_id"]);
                if (pedido == null) return Erro(404, "not_found", "Pedido não encontrado", out resposta);
                string marca = rota.EndsWith("read") ? "read" : "ready";
                pedido["is_" + marca] = true;
                pedido["timeline"][marca + "_at"] = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");
                return Ok(Resumo(pedido), out resposta);
            }
            if (metodo == "GET" && p.Length == 2 && p[0] == "orders")
            {
                var pedido = pedidos.FirstOrDefault(o => (string)o["id"] == p[1]);
                if (pedido == null) return Erro(404, "not_found", "Pedido " + p[1] + " não encontrado", out resposta);
                var copia = (JObject)pedido.DeepClone();
                copia.Remove("store_id");
                copia.Remove("cancellation");
                return Ok(copia, out resposta);
            }

            if (p.Length >= 3 && p[0] == "menu")
            {
                if (!lojas.Any(l => (string)l["id"] == p[1]))
                    return Erro(404, "not_found", "Loja não encontrada", out resposta);
                var categorias = ((JArray)dados["categorias"]).Where(c => (string)c["store_id"] == p[1]).ToList();
                var itens = ((JArray)dados["itens"]).Where(i => (string)i["store_id"] == p[1]).Cast<JObject>().ToList();
                if (metodo == "GET" && p.Length == 3 && p[2] == "categories")
                    return Ok(new JArray(categorias.Select(SemLoja)), out resposta);
                if (metodo == "GET" && p.Length == 5 && p[2] == "categories" && p[4] == "items")
                {
                    if (!categorias.Any(c => (string)c["id"] == p[3]))
                        return Erro(404, "not_found", "Categoria não encontrada", out resposta);
                    return Ok(new JArray(itens.Where(i => (string)i["category_id"] == p[3]).Select(SemLoja)), out resposta);
                }
                if (metodo == "PUT" && p.Length == 5 && p[2] == "items" && p[4] == "toggle-status")
                {
                    var item = itens.FirstOrDefault(i => (string)i["uuid"] == p[3]);
                    if (item == null) return Erro(404, "not_found", "Item não encontrado", out resposta);
                    bool bloqueado = !(bool)item["is_block"];
                    item["is_block"] = bloqueado;
                    item["blocked"] = bloqueado;
                    item["status"] = bloqueado ? 0 : 1;
                    return Ok(SemLoja(item), out resposta);
                }
            }

            return Erro(404, "not_found", "Recurso não encontrado", out resposta);
        }

        private int Token(bool refresh, System.Collections.Specialized.NameValueCollection headers, string corpo, out JToken resposta)
        {
            string basic = headers["Authorization"] ?? "";
            string cliente = "";
            try { cliente = Encoding.GetEncoding("ISO-8859-1").GetString(Convert.FromBase64String(basic.Substring("Basic ".Length))); }
            catch (Exception) { }
            if (!basic.StartsWith("Basic ") || cliente.IndexOf(':') <= 0)
                return Erro(401, "Unauthorized", "Unauthorized", out resposta);

            if (refresh)
            {
                string rt = headers["RefreshToken"] ?? "";
                if (!refreshTokens.Remove(rt))
                    return Erro(401, "invalid_refresh_token", "Refresh token inválido", out resposta);
            }
            else
            {
                JObject login = string.IsNullOrEmpty(corpo) ? new JObject() : JObject.Parse(corpo);
                bool valido = ((JArray)dados["usuarios"]).Any(u =>
                    (string)u["username"] == (string)login["username"] && (string)u["password"] == (string)login["password"]);
                if (!valido)
                    return Erro(401, "invalid_credentials", "Usuário ou senha inválidos", out resposta);
            }

            string access = Guid.NewGuid().ToString("N");
            string novoRefresh = Guid.NewGuid().ToString("N");
            tokens[access] = true;
            refreshTokens.Add(novoRefresh);
            return Ok(new JObject(
                new JProperty("access_token", access),
                new JProperty("refresh_token", novoRefresh),
                new JProperty("token_type", "Bearer"),
                new JProperty("expires_in", 3600)), out resposta);
        }

        private static JObject Resumo(JObject o)
        {
            return new JObject(
                new JProperty("order_id", int.Parse((string)o["id"])),
                new JProperty("created_at", o["created_at"]),
                new JProperty("is_ready", o["is_ready"]),
                new JProperty("is_read", o["is_read"]),
                new JProperty("is_cancelled", o["is_cancelled"]),
                new JProperty("cancelled_at", o["timeline"]["cancelled_at"]),
                new JProperty("user_name", o["user"]["name"]),
                new JProperty("order_delivery_time", o["delivery_time"]),
                new JProperty("order_is_pickup", o["is_pickup"]),
                new JProperty("store_id", o["store_id"]),
                new JProperty("store_name", o["store"]["name"]));
        }

        private static JToken SemLoja(JToken t)
        {
            var copia = (JObject)t.DeepClone();
            copia.Remove("store_id");
            return copia;
        }

        private static int Ok(JToken data, out JToken resposta)
        {
            resposta = new JObject(new JProperty("data", data));
            return 200;
        }

        private static int Erro(int status, string codigo, string mensagem, out JToken resposta)
        {
            resposta = new JObject(new JProperty("error_code", codigo), new JProperty("message", mensagem));
            return status;
        }
    }
}

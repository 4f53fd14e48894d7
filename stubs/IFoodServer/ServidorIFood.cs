// Stand-in for the iFood merchant API that 012_IFoodAPI's ServiceController calls, on 127.0.0.1.
// Only the endpoints the client sends, with its exact paths (double slashes and %3A kept):
//   authentication/v1.0//oauth/token (authorization_code and refresh_token grants, form fields),
//   authentication/v1.0/oauth/userCode, and authorize?userCode= as the portal where a merchant
//   grants a user code (it answers the authorization code for it);
//   order/v1.0/events%3Apolling, events/acknowledgment, //orders/{id}, orders/{id}/{action},
//   orders/{id}/cancellationReasons, {merchantId}/statuses;
//   merchant/v1.0//merchants[/{id}[/status|/opening-hours|/interruptions[/{id}]]];
//   catalog/v1.0|v2.0 merchants/{id}/catalogs[/{id}/categories], {id}/menus/categories/{id},
//   merchants/{id}/products (paged, count = elements on the page), products/{id}/status,
//   products/{code}/price, v2.0 products/status, merchants/{id}/pizzas.
// Everything lives in memory, loaded from dados.json: clients, granted authorization codes, stores
// with their status, hours, pauses and catalogue, and the orders. Each order starts with a PLC
// event; an order action adds the event of its code (confirm CFM, readyToPickup RTP, dispatch DSP,
// requestCancellation CAR, acceptCancellation CAN, denyCancellation CARF), which the next poll
// returns until acknowledged; a poll with no events answers 404. Calls without a live bearer token
// get 401 with WWW-Authenticate invalid_token; ExpirarTokens lets a test end them early.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace IFoodServer
{
    public class ServidorIFood : ServidorHttp
    {
        private readonly JObject dados;
        private readonly int duracaoToken;
        private readonly Dictionary<string, DateTime> tokens = new Dictionary<string, DateTime>();
        private readonly HashSet<string> refreshTokens = new HashSet<string>();
        private readonly Dictionary<string, string> userCodes = new Dictionary<string, string>();
        private readonly List<JObject> eventos = new List<JObject>();

        private static readonly Dictionary<string, string[]> Acoes = new Dictionary<string, string[]>
        {
            { "confirm", new[] { "CFM", "CONFIRMED" } },
            { "readyToPickup", new[] { "RTP", "READY_TO_PICKUP" } },
            { "dispatch", new[] { "DSP", "DISPATCHED" } },
            { "requestCancellation", new[] { "CAR", "CANCELLATION_REQUESTED" } },
            { "acceptCancellation", new[] { "CAN", "CANCELLED" } },
            { "denyCancellation", new[] { "CARF", "CANCELLATION_REQUEST_FAILED" } },
        };

        public ServidorIFood(int porta, string arquivoDados = null) : base(porta)
        {
            if (arquivoDados == null)
                arquivoDados = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dados.json");
            dados = JObject.Parse(File.ReadAllText(arquivoDados, Encoding.UTF8));
            duracaoToken = (int?)dados["duracaoToken"] ?? 21600;
            foreach (JObject pedido in Pedidos)
                NovoEvento(pedido, "PLC", "PLACED");
            Url = "http://127.0.0.1:" + porta + "/";
        }

        public string Url { get; private set; }

        private IEnumerable<JObject> Pedidos { get { return dados["pedidos"].Cast<JObject>(); } }
        private IEnumerable<JObject> Lojas { get { return dados["lojas"].Cast<JObject>(); } }

        /// <summary>Ends every access token issued so far, as their lifetime would.</summary>
        public void ExpirarTokens()
        {
            lock (trava)
                foreach (string t in tokens.Keys.ToList())
                    tokens[t] = DateTime.MinValue;
        }

        /// <summary>Makes every refresh token issued so far unusable.</summary>
        public void RevogarRefreshTokens()
        {
            lock (trava)
                refreshTokens.Clear();
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            ThreadPool.QueueUserWorkItem(_ =>
            {
                try
                {
                    Resposta r;
                    lock (trava)
                        r = Responder(ctx.Request);
                    Escrever(ctx, r);
                }
                catch (Exception ex)
                {
                    try { Escrever(ctx, new Resposta(500, new JObject { ["message"] = ex.Message })); } catch (Exception) { }
                }
            });
        }

        private class Resposta
        {
            public Resposta(int status, JToken corpo = null) { Status = status; Corpo = corpo; }
            public int Status;
            public JToken Corpo;
            public bool TokenInvalido;
        }

        private static Resposta Erro(int status, string mensagem)
        {
            return new Resposta(status, new JObject { ["error"] = status == 404 ? "Not Found" : "Bad Request", ["message"] = mensagem });
        }

        private Resposta Responder(HttpListenerRequest req)
        {
            string bruto = req.RawUrl;
            int q = bruto.IndexOf('?');
            string caminho = q < 0 ? bruto : bruto.Substring(0, q);
            Dictionary<string, string> query = LerCampos(q < 0 ? "" : bruto.Substring(q + 1));
            string metodo = req.HttpMethod;
            string corpo = LerCorpo(req);
            Match m;

            if (metodo == "POST" && caminho == "/authentication/v1.0//oauth/token")
                return Token(LerCampos(corpo));
            if (metodo == "POST" && caminho == "/authentication/v1.0/oauth/userCode")
                return UserCode(LerCampos(corpo));
            if (caminho == "/authorize" && query.ContainsKey("userCode"))
            {
                string verificador;
                if (!userCodes.TryGetValue(query["userCode"], out verificador))
                    return Erro(404, "User code not found");
                userCodes.Remove(query["userCode"]);
                string codigo = Guid.NewGuid().ToString("N");
                ((JArray)dados["autorizacoes"]).Add(new JObject { ["authorizationCode"] = codigo, ["authorizationCodeVerifier"] = verificador });
                return new Resposta(200, new JObject { ["authorizationCode"] = codigo });
            }

            string auth = req.Headers["Authorization"] ?? "";
            DateTime validade;
            if (!auth.StartsWith("Bearer ") || !tokens.TryGetValue(auth.Substring(7), out validade) || validade < DateTime.UtcNow)
                return new Resposta(401, new JObject { ["error"] = "invalid_token", ["message"] = "Token expired or invalid" }) { TokenInvalido = true };

            // Orders.
            if (metodo == "GET" && caminho == "/order/v1.0/events%3Apolling")
            {
                string categorias;
                query.TryGetValue("categories", out categorias);
                var lista = eventos.Where(e => categorias == null || categorias.Split(',').Contains((string)Pedido((string)e["orderId"])["category"])).ToList();
                return lista.Count == 0 ? new Resposta(404) : new Resposta(200, new JArray(lista));
            }
            if (metodo == "POST" && caminho == "/order/v1.0/events/acknowledgment")
            {
                JArray ids = JArray.Parse(corpo);
                foreach (JToken id in ids)
                    eventos.RemoveAll(e => (string)e["id"] == (string)id["id"]);
                return new Resposta(202);
            }
            if (metodo == "GET" && (m = Regex.Match(caminho, "^/order/v1\\.0//orders/([^/]+)$")).Success)
            {
                JObject pedido = Pedido(m.Groups[1].Value);
                return pedido == null ? Erro(404, "Order not found") : new Resposta(200, pedido);
            }
            if (metodo == "GET" && (m = Regex.Match(caminho, "^/order/v1\\.0/orders/([^/]+)/cancellationReasons$")).Success)
            {
                if (Pedido(m.Groups[1].Value) == null)
                    return Erro(404, "Order not found");
                return new Resposta(200, dados["motivosCancelamento"]);
            }
            if (metodo == "POST" && (m = Regex.Match(caminho, "^/order/v1\\.0/orders/([^/]+)/([A-Za-z]+)$")).Success && Acoes.ContainsKey(m.Groups[2].Value))
                return AcaoPedido(m.Groups[1].Value, m.Groups[2].Value, corpo);
            if (metodo == "PUT" && (m = Regex.Match(caminho, "^/order/v1\\.0/([^/]+)/statuses$")).Success)
            {
                JObject loja = Loja(m.Groups[1].Value);
                if (loja == null)
                    return Erro(404, "Merchant not found");
                string status = (string)JObject.Parse(corpo)["status"];
                if (status != "AVAILABLE" && status != "UNAVAILABLE")
                    return Erro(400, "Invalid status");
                foreach (JObject s in loja["status"])
                {
                    s["available"] = status == "AVAILABLE" ? "true" : "false";
                    s["state"] = status == "AVAILABLE" ? "OK" : "CLOSED";
                }
                return new Resposta(202);
            }

            // Merchants.
            if (metodo == "GET" && caminho == "/merchant/v1.0//merchants")
                return new Resposta(200, new JArray(Lojas.Select(l => new JObject { ["id"] = l["detalhes"]["id"], ["name"] = l["detalhes"]["name"], ["corporateName"] = l["detalhes"]["corporateName"] })));
            if ((m = Regex.Match(caminho, "^/merchant/v1\\.0//merchants/([^/]+)(/status|/opening-hours|/interruptions)?(?:/([^/]+))?$")).Success)
            {
                JObject loja = Loja(m.Groups[1].Value);
                if (loja == null)
                    return Erro(404, "Merchant not found");
                string parte = m.Groups[2].Value;
                string id = m.Groups[3].Success ? m.Groups[3].Value : null;
                if (metodo == "GET" && parte == "" && id == null)
                    return new Resposta(200, loja["detalhes"]);
                if (metodo == "GET" && parte == "/status" && id == null)
                    return new Resposta(200, loja["status"]);
                if (metodo == "GET" && parte == "/opening-hours" && id == null)
                    return new Resposta(200, new JObject { ["storeId"] = m.Groups[1].Value, ["shifts"] = loja["horarios"] });
                if (metodo == "PUT" && parte == "/opening-hours" && id == null)
                {
                    JObject h = JObject.Parse(corpo);
                    if ((string)h["storeId"] != m.Groups[1].Value || !(h["shifts"] is JArray))
                        return Erro(400, "Invalid opening hours");
                    loja["horarios"] = h["shifts"];
                    return new Resposta(200, h);
                }
                if (metodo == "GET" && parte == "/interruptions" && id == null)
                    return new Resposta(200, loja["pausas"]);
                if (metodo == "POST" && parte == "/interruptions" && id == null)
                {
                    JObject p = JObject.Parse(corpo);
                    DateTime inicio, fim;
                    if (!DateTime.TryParse((string)p["start"], CultureInfo.InvariantCulture, DateTimeStyles.None, out inicio)
                        || !DateTime.TryParse((string)p["end"], CultureInfo.InvariantCulture, DateTimeStyles.None, out fim) || fim <= inicio)
                        return Erro(400, "Invalid interruption period");
                    if (string.IsNullOrEmpty((string)p["id"]))
                        p["id"] = Guid.NewGuid().ToString();
                    ((JArray)loja["pausas"]).Add(p);
                    return new Resposta(200, p);
                }
                if (metodo == "DELETE" && parte == "/interruptions" && id != null)
                {
                    JToken p = loja["pausas"].FirstOrDefault(x => (string)x["id"] == id);
                    if (p == null)
                        return Erro(404, "Interruption not found");
                    p.Remove();
                    return new Resposta(200);
                }
            }

            // Catalogue.
            if (metodo == "GET" && (m = Regex.Match(caminho, "^/catalog/v[12]\\.0/merchants/([^/]+)/(catalogs|pizzas|products)$")).Success)
            {
                JObject loja = Loja(m.Groups[1].Value);
                if (loja == null)
                    return Erro(404, "Merchant not found");
                if (m.Groups[2].Value == "catalogs")
                    return new Resposta(200, loja["catalogos"]);
                if (m.Groups[2].Value == "pizzas")
                    return new Resposta(200, loja["pizzas"]);
                int limite, pagina;
                if (!int.TryParse(query.ContainsKey("limit") ? query["limit"] : "", out limite) || limite < 1
                    || !int.TryParse(query.ContainsKey("page") ? query["page"] : "", out pagina) || pagina < 1)
                    return Erro(400, "Invalid page");
                var elementos = loja["produtos"].Skip((pagina - 1) * limite).Take(limite).ToList();
                return new Resposta(200, new JObject { ["page"] = pagina, ["limit"] = limite, ["count"] = elementos.Count, ["elements"] = new JArray(elementos) });
            }
            if (metodo == "GET" && (m = Regex.Match(caminho, "^/catalog/v[12]\\.0/merchants/([^/]+)/catalogs/([^/]+)/categories$")).Success)
            {
                JObject loja = Loja(m.Groups[1].Value);
                if (loja == null)
                    return Erro(404, "Merchant not found");
                return new Resposta(200, new JArray(loja["categorias"].Where(c => (string)c["catalogId"] == m.Groups[2].Value).Select(c => Categoria(loja, c))));
            }
            if (metodo == "GET" && (m = Regex.Match(caminho, "^/catalog/v1\\.0/([^/]+)/menus/categories/([^/]+)$")).Success)
            {
                JObject loja = Loja(m.Groups[1].Value);
                JToken c = loja == null ? null : loja["categorias"].FirstOrDefault(x => (string)x["id"] == m.Groups[2].Value);
                return c == null ? Erro(404, "Category not found") : new Resposta(200, Categoria(loja, c));
            }
            if (metodo == "PATCH" && (m = Regex.Match(caminho, "^/catalog/v1\\.0/merchants/([^/]+)/products/([^/]+)/(status|price)$")).Success)
            {
                JObject loja = Loja(m.Groups[1].Value);
                if (loja == null)
                    return Erro(404, "Merchant not found");
                JObject b = JObject.Parse(corpo);
                if (m.Groups[3].Value == "status")
                {
                    string erro = MudarStatus(loja, m.Groups[2].Value, (string)b["status"]);
                    return erro == null ? new Resposta(200) : Erro(erro.StartsWith("Product") ? 404 : 400, erro);
                }
                JToken produto = loja["produtos"].FirstOrDefault(x => (string)x["externalCode"] == m.Groups[2].Value);
                if (produto == null)
                    return Erro(404, "Product not found");
                decimal preco;
                if (!(b["merchantIds"] is JArray) || !b["merchantIds"].Any(x => (string)x == m.Groups[1].Value)
                    || !decimal.TryParse((string)b["price"], NumberStyles.Number, CultureInfo.InvariantCulture, out preco) || preco < 0)
                    return Erro(400, "Invalid price");
                produto["price"]["value"] = preco;
                return new Resposta(202);
            }
            if (metodo == "PATCH" && (m = Regex.Match(caminho, "^/catalog/v2\\.0/merchants/([^/]+)/products/status$")).Success)
            {
                JObject loja = Loja(m.Groups[1].Value);
                if (loja == null)
                    return Erro(404, "Merchant not found");
                foreach (JToken item in JArray.Parse(corpo))
                {
                    string erro = MudarStatus(loja, (string)item["productId"], (string)item["status"]);
                    if (erro != null)
                        return Erro(erro.StartsWith("Product") ? 404 : 400, erro);
                }
                return new Resposta(202);
            }

            return Erro(404, "No route for " + metodo + " " + caminho);
        }

        private Resposta Token(Dictionary<string, string> f)
        {
            if (!dados["clientes"].Any(c => (string)c["clientId"] == Campo(f, "clientId") && (string)c["clientSecret"] == Campo(f, "clientSecret")))
                return new Resposta(401, new JObject { ["error"] = "invalid_client", ["error_description"] = "Unknown client" });
            string grant = Campo(f, "grantType");
            if (grant == "refresh_token")
            {
                if (!refreshTokens.Remove(Campo(f, "refreshToken")))
                    return new Resposta(401, new JObject { ["error"] = "invalid_grant", ["error_description"] = "Invalid refresh token" });
            }
            else if (grant == "authorization_code")
            {
                JToken a = dados["autorizacoes"].FirstOrDefault(x => (string)x["authorizationCode"] == Campo(f, "authorizationCode")
                    && (string)x["authorizationCodeVerifier"] == Campo(f, "authorizationCodeVerifier"));
                if (a == null)
                    return new Resposta(401, new JObject { ["error"] = "invalid_grant", ["error_description"] = "Invalid authorization code" });
            }
            else
                return new Resposta(400, new JObject { ["error"] = "unsupported_grant_type" });

            string access = Guid.NewGuid().ToString("N"), refresh = Guid.NewGuid().ToString("N");
            tokens[access] = DateTime.UtcNow.AddSeconds(duracaoToken);
            refreshTokens.Add(refresh);
            return new Resposta(200, new JObject { ["accessToken"] = access, ["refreshToken"] = refresh, ["type"] = "bearer", ["expiresIn"] = duracaoToken });
        }

        private Resposta UserCode(Dictionary<string, string> f)
        {
            if (!dados["clientes"].Any(c => (string)c["clientId"] == Campo(f, "clientId")))
                return new Resposta(401, new JObject { ["error"] = "invalid_client", ["error_description"] = "Unknown client" });
            string codigo = new Random().Next(0, 1 << 30).ToString("X8").Substring(0, 8);
            string verificador = Guid.NewGuid().ToString("N");
            userCodes[codigo] = verificador;
            return new Resposta(202, new JObject
            {
                ["userCode"] = codigo,
                ["authorizationCodeVerifier"] = verificador,
                ["verificationUrl"] = Url + "authorize",
                ["verificationUrlComplete"] = Url + "authorize?userCode=" + codigo,
                ["expiresIn"] = 600,
            });
        }

        private Resposta AcaoPedido(string id, string acao, string corpo)
        {
            JObject pedido = Pedido(id);
            if (pedido == null)
                return Erro(404, "Order not found");
            if ((string)pedido["_status"] == "CAN")
                return Erro(400, "Order is cancelled");
            if (acao == "requestCancellation")
            {
                JObject b = string.IsNullOrEmpty(corpo) ? new JObject() : JObject.Parse(corpo);
                int codigo;
                if (!int.TryParse((string)b["cancellationCode"], out codigo) || !dados["motivosCancelamento"].Any(x => (int)x["cancelCodeId"] == codigo))
                    return Erro(400, "Invalid cancellation code");
            }
            NovoEvento(pedido, Acoes[acao][0], Acoes[acao][1]);
            return new Resposta(202);
        }

        private string MudarStatus(JObject loja, string produtoId, string status)
        {
            JToken produto = loja["produtos"].FirstOrDefault(x => (string)x["id"] == produtoId);
            if (produto == null)
                return "Product not found";
            if (status != "AVAILABLE" && status != "UNAVAILABLE")
                return "Invalid status";
            produto["status"] = status;
            return null;
        }

        private void NovoEvento(JObject pedido, string codigo, string nome)
        {
            pedido["_status"] = codigo;
            eventos.Add(new JObject
            {
                ["id"] = Guid.NewGuid().ToString(),
                ["code"] = codigo,
                ["fullCode"] = nome,
                ["orderId"] = pedido["id"],
                ["createdAt"] = DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss.fff'Z'"),
            });
        }

        private JObject Pedido(string id)
        {
            return Pedidos.FirstOrDefault(p => (string)p["id"] == id);
        }

        private JObject Loja(string id)
        {
            return Lojas.FirstOrDefault(l => (string)l["detalhes"]["id"] == id);
        }

        private static JObject Categoria(JObject loja, JToken c)
        {
            var r = (JObject)c.DeepClone();
            r["items"] = new JArray(loja["produtos"].Where(p => (string)p["category"] == (string)c["id"]));
            return r;
        }

        private static string Campo(Dictionary<string, string> f, string nome)
        {
            string v;
            return f.TryGetValue(nome, out v) ? v : null;
        }

        private static void Escrever(HttpListenerContext ctx, Resposta r)
        {
            // The stand-in's own bookkeeping (_status) stays out of what it answers.
            JToken corpo = r.Corpo?.DeepClone();
            if (corpo is JObject o)
                o.Remove("_status");
            if (r.TokenInvalido)
                ctx.Response.AddHeader("WWW-Authenticate", "Bearer error=\"invalid_token\"");
            Escrever(ctx, r.Status, corpo == null ? "" : corpo.ToString(Formatting.None));
        }
    }
}

// Stand-in for the NorteNex store API that NorteNex.Integracao.API (015, ApiService behind
// Controllers.ApiController) calls. It answers on http://127.0.0.1:<port> with the paths the client sends:
//   POST auth/token (JSON username/password) gives {authenticated, message, token, tokenType, expiresIn};
//   GET auth/user gives the token's user {id, name, email, role};
//   GET orders/events/polling (events not yet acknowledged: one when an order is placed, one per
//   status change) and PATCH orders/events/received/{eventId} (204);
//   GET orders/{id}; PATCH orders/{id}/status/{STATUS} (204; forward only along PLACED, INTEGRATED,
//   CONFIRMED, READY, DISPATCHED; CANCELED from any but DISPATCHED, with the query
//   cancellationOrigin and a non-empty cancellationReason);
//   GET merchants/{id}/status (a JSON string, AVAILABLE or UNAVAILABLE), PATCH merchants/{id}/status/{A} (204);
//   GET categories[?includeProducts=true], PATCH categories/{id}/availability/{A} (204);
//   GET products, GET products/{id}, GET products/{id}/variations, PATCH products/{id}/availability/{A} (204).
// Every call but auth/token needs "Authorization: Bearer <token>": a missing or unknown token gets
// 401, an expired one 401 with WWW-Authenticate ... "token expired"; only a MERCHANT user reaches
// anything but auth/user (else 403), and only its own data (the merchant id is the user's id).
// Users, merchants, catalog and orders are loaded from a JSON data file (nortenex.json beside it)
// and kept in memory, so a status the client sets is what a later read returns. An unknown id or
// path gets 404, a value the API does not know 400, a status change the order does not allow 422;
// errors come as {"errors":[{"field":"message"}]}.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace NorteNexServer
{
    public class ServidorNorteNex : ServidorHttp
    {
        private static readonly string[] Sequencia = { "PLACED", "INTEGRATED", "CONFIRMED", "READY", "DISPATCHED" };
        private static readonly string[] Disponibilidades = { "AVAILABLE", "UNAVAILABLE" };

        private readonly JObject dados;
        private readonly Dictionary<string, Tuple<string, DateTime>> tokens = new Dictionary<string, Tuple<string, DateTime>>(); // token -> user id, expiry
        private readonly List<JObject> eventos = new List<JObject>();
        private int proximoEvento = 1;

        public ServidorNorteNex(int porta, string arquivoDados = null) : base(porta)
        {
            arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "nortenex.json");
            dados = JsonConvert.DeserializeObject<JObject>(File.ReadAllText(arquivoDados, Encoding.UTF8),
                new JsonSerializerSettings { DateParseHandling = DateParseHandling.None, FloatParseHandling = FloatParseHandling.Decimal });
            foreach (JObject pedido in Lista("orders"))
                NovoEvento(pedido);
            Url = "http://127.0.0.1:" + porta;
        }

        /// <summary>Base URL of the API, to put in ApiController.BaseUrlHomo / BaseUrlProd.</summary>
        public string Url { get; private set; }

        /// <summary>Each request received, as "METHOD /raw/path?query".</summary>
        public List<string> Requisicoes { get; } = new List<string>();

        /// <summary>Makes every token given so far expire.</summary>
        public void ExpirarTokens()
        {
            lock (trava)
                foreach (var t in tokens.Keys.ToList()) tokens[t] = Tuple.Create(tokens[t].Item1, DateTime.Now.AddSeconds(-1));
        }

        private IEnumerable<JObject> Lista(string nome) => ((JArray)dados[nome]).Cast<JObject>();

        protected override void Responder(HttpListenerContext ctx)
        {
            string metodo = ctx.Request.HttpMethod;
            string[] partes = ctx.Request.RawUrl.Split(new[] { '?' }, 2);
            string corpo = LerCorpo(ctx.Request);
            int status;
            JToken resposta;
            string autenticar = null;
            lock (trava)
            {
                Requisicoes.Add(metodo + " " + ctx.Request.RawUrl);
                status = Rotear(metodo, partes[0].Trim('/').Split('/'), LerCampos(partes.Length > 1 ? partes[1] : ""), ctx.Request.Headers["Authorization"], corpo, out resposta, ref autenticar);
            }

            if (autenticar != null)
                ctx.Response.AddHeader("WWW-Authenticate", autenticar);
            Escrever(ctx, status, resposta);
        }

        private int Rotear(string metodo, string[] p, Dictionary<string, string> query, string autorizacao, string corpo, out JToken resposta, ref string autenticar)
        {
            resposta = null;
            if (metodo == "POST" && Caminho(p, "auth", "token"))
            {
                JObject login;
                try { login = JObject.Parse(corpo); }
                catch (JsonException) { return Erro(400, "body", "body is not a JSON object", out resposta); }
                var usuario = Lista("users").FirstOrDefault(u => (string)u["username"] == (string)login["username"] && (string)u["password"] == (string)login["password"]);
                if (usuario == null)
                {
                    resposta = new JObject(new JProperty("authenticated", false), new JProperty("message", "invalid credentials"),
                        new JProperty("errors", new JArray(new JObject(new JProperty("credentials", "invalid username or password")))));
                    return 401;
                }
                int validade = (int)dados["tokenExpiresIn"];
                string token = Guid.NewGuid().ToString("N");
                tokens[token] = Tuple.Create((string)usuario["id"], DateTime.Now.AddSeconds(validade));
                resposta = new JObject(new JProperty("authenticated", true), new JProperty("message", "ok"), new JProperty("token", token),
                    new JProperty("tokenType", "Bearer"), new JProperty("expiresIn", validade));
                return 200;
            }

            string dado = autorizacao != null && autorizacao.StartsWith("Bearer ") ? autorizacao.Substring(7) : null;
            if (dado == null || !tokens.TryGetValue(dado, out var sessao))
            {
                autenticar = "Bearer error=\"invalid_token\"";
                return Erro(401, "token", "invalid token", out resposta);
            }
            if (sessao.Item2 <= DateTime.Now)
            {
                autenticar = "Bearer error=\"invalid_token\", error_description=\"token expired\"";
                return Erro(401, "token", "token expired", out resposta);
            }
            var user = Lista("users").First(u => (string)u["id"] == sessao.Item1);
            if (metodo == "GET" && Caminho(p, "auth", "user"))
                return Ok(new JObject(user.Properties().Where(c => c.Name != "username" && c.Name != "password")), out resposta);
            if ((string)user["role"] != "MERCHANT")
                return Erro(403, "role", "only a MERCHANT user can use the store API", out resposta);
            string loja = (string)user["id"];
            Func<string, string, JObject> doLoja = (lista, id) => Lista(lista).FirstOrDefault(o => (string)o["id"] == id && (string)o["merchantId"] == loja);

            if (p[0] == "orders" && p.Length >= 3 && p[1] == "events")
            {
                if (metodo == "GET" && p.Length == 3 && p[2] == "polling")
                    return Ok(new JArray(eventos.Where(e => (string)e["merchantId"] == loja)
                        .Select(e => new JObject(e.Properties().Where(c => c.Name != "merchantId")))), out resposta);
                if (metodo == "PATCH" && p.Length == 4 && p[2] == "received")
                {
                    var evento = eventos.FirstOrDefault(e => (string)e["id"] == p[3] && (string)e["merchantId"] == loja);
                    if (evento == null)
                        return Erro(404, "eventId", "event " + p[3] + " not found", out resposta);
                    eventos.Remove(evento);
                    return 204;
                }
            }
            else if (p[0] == "orders" && p.Length >= 2)
            {
                var pedido = doLoja("orders", p[1]);
                if (pedido == null)
                    return Erro(404, "orderId", "order " + p[1] + " not found", out resposta);
                if (metodo == "GET" && p.Length == 2)
                    return Ok(Sem(pedido, "merchantId"), out resposta);
                if (metodo == "PATCH" && p.Length == 4 && p[2] == "status")
                    return MudarStatus(pedido, p[3], query, out resposta);
            }
            else if (p[0] == "merchants" && p.Length >= 3 && p[2] == "status")
            {
                var mercado = p[1] == loja ? (JObject)dados["merchants"][loja] : null;
                if (mercado == null)
                    return Erro(404, "merchantId", "merchant " + p[1] + " not found", out resposta);
                if (metodo == "GET" && p.Length == 3)
                    return Ok(mercado["status"], out resposta);
                if (metodo == "PATCH" && p.Length == 4)
                    return MudarDisponibilidade(mercado, "status", p[3], out resposta);
            }
            else if (p[0] == "categories")
            {
                if (metodo == "GET" && p.Length == 1)
                {
                    bool comProdutos = query.TryGetValue("includeProducts", out string v) && v == "true";
                    return Ok(new JArray(Lista("categories").Where(c => (string)c["merchantId"] == loja).Select(c =>
                    {
                        var categoria = (JObject)c.DeepClone();
                        if (comProdutos)
                            categoria["products"] = new JArray(Lista("products").Where(o => (string)o["categoryId"] == (string)c["id"]).Select(o => Sem(o, "variations")));
                        return categoria;
                    })), out resposta);
                }
                var categoriaLoja = p.Length >= 2 ? doLoja("categories", p[1]) : null;
                if (p.Length >= 2 && categoriaLoja == null)
                    return Erro(404, "categoryId", "category " + p[1] + " not found", out resposta);
                if (metodo == "PATCH" && p.Length == 4 && p[2] == "availability")
                    return MudarDisponibilidade(categoriaLoja, "availability", p[3], out resposta);
            }
            else if (p[0] == "products")
            {
                if (metodo == "GET" && p.Length == 1)
                    return Ok(new JArray(Lista("products").Where(o => (string)o["merchantId"] == loja).Select(o => Sem(o, "variations"))), out resposta);
                var produto = p.Length >= 2 ? doLoja("products", p[1]) : null;
                if (p.Length >= 2 && produto == null)
                    return Erro(404, "productId", "product " + p[1] + " not found", out resposta);
                if (metodo == "GET" && p.Length == 2)
                    return Ok(Sem(produto, "variations"), out resposta);
                if (metodo == "GET" && p.Length == 3 && p[2] == "variations")
                    return Ok(produto["variations"], out resposta);
                if (metodo == "PATCH" && p.Length == 4 && p[2] == "availability")
                    return MudarDisponibilidade(produto, "availability", p[3], out resposta);
            }
            return Erro(404, "path", "resource not found", out resposta);
        }

        private int MudarStatus(JObject pedido, string novo, Dictionary<string, string> query, out JToken resposta)
        {
            string atual = (string)pedido["status"];
            string agora = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");
            if (novo == "CANCELED")
            {
                if (atual == "CANCELED" || atual == "DISPATCHED")
                    return Erro(422, "status", "order is " + atual + " and can not be canceled", out resposta);
                query.TryGetValue("cancellationOrigin", out string origem);
                query.TryGetValue("cancellationReason", out string motivo);
                if (string.IsNullOrEmpty(motivo))
                    return Erro(400, "cancellationReason", "cancellationReason is required", out resposta);
                pedido["cancellation"] = new JObject(new JProperty("origin", origem), new JProperty("reason", motivo));
                pedido["canceledAt"] = agora;
            }
            else
            {
                int de = Array.IndexOf(Sequencia, atual), para = Array.IndexOf(Sequencia, novo);
                if (para < 0)
                    return Erro(400, "status", "unknown status " + novo, out resposta);
                if (de < 0 || para <= de)
                    return Erro(422, "status", "order is " + atual + " and can not go to " + novo, out resposta);
                pedido[novo.ToLowerInvariant() + "At"] = agora;
            }
            pedido["status"] = novo;
            pedido["updatedAt"] = agora;
            NovoEvento(pedido);
            resposta = null;
            return 204;
        }

        private static int MudarDisponibilidade(JObject alvo, string campo, string valor, out JToken resposta)
        {
            if (!Disponibilidades.Contains(valor))
                return Erro(400, "availability", "unknown availability " + valor, out resposta);
            alvo[campo] = valor;
            resposta = null;
            return 204;
        }

        private void NovoEvento(JObject pedido)
        {
            eventos.Add(new JObject(new JProperty("id", "evt-" + proximoEvento++), new JProperty("merchantId", pedido["merchantId"]),
                new JProperty("orderId", pedido["id"]), new JProperty("code", pedido["status"]),
                new JProperty("createdAt", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss"))));
        }

        private static bool Caminho(string[] p, params string[] esperado) => p.SequenceEqual(esperado);

        private static JObject Sem(JObject o, string campo) => new JObject(o.Properties().Where(c => c.Name != campo));

        private static int Ok(JToken corpo, out JToken resposta)
        {
            resposta = corpo;
            return 200;
        }

        private static int Erro(int status, string campo, string mensagem, out JToken resposta)
        {
            resposta = new JObject(new JProperty("errors", new JArray(new JObject(new JProperty(campo, mensagem)))));
            return status;
        }
    }
}

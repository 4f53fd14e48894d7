// Stand-in for the pede.ai point-of-sale API that PedeAi.Api.Controller.ServiceController (020)
// calls. It answers on http://127.0.0.1:<port> with the paths the client sends:
//   GET api/v1/events?merchant_id=M (events of M's orders: one when an order is placed, one per
//   status change), GET api/v1/orders/{id},
//   PUT api/v1/orders/{id}/statuses/refuse (form field reason; only a pending order) and
//   PUT api/v1/orders/{id}/statuses/advance (optional JSON {"drive_call": true}; pending ->
//   accepted -> dispatched -> delivered), both 204;
//   GET api/v1/merchants (the token's merchants), GET api/v1/merchants/{M},
//   PUT api/v1/merchants/{M}/temporarily-closed (JSON {"is_closed": bool}),
//   GET api/v1/merchants/{M}/items, GET api/v1/merchants/{M}/items/{pdv_external_id},
//   PUT api/v1/merchants/{M}/items/{pdv_external_id}/availability/available|unavailable,
//   PUT api/v1/merchants/{M}/items/{pdv_external_id}/sizes (JSON {"sizes":[{"price": p}]}, 204;
//   an entry without size_id sets the size in the same position).
// Every call needs the header x-access-token with a token of the data file (a missing, unknown or
// revoked one gets 401 {"message":"unauthorized"}); a token reaches only its own merchants.
// Merchants, menus, orders and tokens are loaded from a JSON data file (pedeai.json beside it) and
// kept in memory, so a status the client sets is what a later read returns. An unknown id or path
// gets 404, a status change the order's state does not allow 422, a body that is not JSON 400,
// each as {"error_code", "message"}.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace PedeAiServer
{
    public class ServidorPedeAi : ServidorHttp
    {
        private static readonly string[] Sequencia = { "pending", "accepted", "dispatched", "delivered" };

        private readonly JObject dados;
        private readonly JArray eventos = new JArray();
        private int proximoEvento = 1;

        public ServidorPedeAi(int porta, string arquivoDados = null) : base(porta)
        {
            arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pedeai.json");
            dados = JsonConvert.DeserializeObject<JObject>(File.ReadAllText(arquivoDados, Encoding.UTF8),
                new JsonSerializerSettings { DateParseHandling = DateParseHandling.None, FloatParseHandling = FloatParseHandling.Decimal });
            foreach (JObject pedido in Pedidos)
                NovoEvento(pedido, "order_created");
            Url = "http://127.0.0.1:" + porta;
        }

        /// <summary>Base URL of the API, to put in ServiceController.UrlHomologacao / UrlProducao.</summary>
        public string Url { get; private set; }

        /// <summary>Each request received, as "METHOD /raw/path?query".</summary>
        public List<string> Requisicoes { get; } = new List<string>();

        /// <summary>The body of each request received, in the same order.</summary>
        public List<string> Corpos { get; } = new List<string>();

        /// <summary>Revokes a token: every later call with it gets 401.</summary>
        public void RevogarToken(string token)
        {
            lock (trava) ((JObject)dados["tokens"]).Remove(token);
        }

        private IEnumerable<JObject> Pedidos => ((JArray)dados["orders"]).Cast<JObject>();
        private IEnumerable<JObject> Lojas => ((JArray)dados["merchants"]).Cast<JObject>();

        protected override void Responder(HttpListenerContext ctx)
        {
            string metodo = ctx.Request.HttpMethod;
            string[] partes = ctx.Request.RawUrl.Split(new[] { '?' }, 2);
            string corpo = LerCorpo(ctx.Request);
            int status;
            JToken resposta;
            lock (trava)
            {
                Requisicoes.Add(metodo + " " + ctx.Request.RawUrl);
                Corpos.Add(corpo);
                var query = LerCampos(partes.Length > 1 ? partes[1] : "");
                status = Rotear(metodo, partes[0], query, ctx.Request.Headers["x-access-token"], ctx.Request.ContentType ?? "", corpo, out resposta);
            }

            Escrever(ctx, status, resposta);
        }

        private int Rotear(string metodo, string caminho, Dictionary<string, string> query, string token, string tipo, string corpo, out JToken resposta)
        {
            resposta = null;
            if (!caminho.StartsWith("/api/v1/"))
                return Erro(404, "not_found", "Resource not found", out resposta);
            string[] p = caminho.Substring("/api/v1/".Length).Split('/');

            var lojasDoToken = token == null ? null : dados["tokens"][token]?.Values<string>().ToList();
            if (lojasDoToken == null)
                return Erro(401, null, "unauthorized", out resposta);
            Func<string, JObject> loja = id => lojasDoToken.Contains(id) ? Lojas.FirstOrDefault(l => (string)l["id"] == id) : null;

            JObject body = null;
            if (corpo.Length > 0 && !tipo.StartsWith("application/x-www-form-urlencoded"))
            {
                try { body = JObject.Parse(corpo); }
                catch (JsonException) { return Erro(400, "invalid_body", "Body is not a JSON object", out resposta); }
            }

            if (metodo == "GET" && p.Length == 1 && p[0] == "events")
            {
                string id = query.TryGetValue("merchant_id", out string m) ? m : null;
                if (id == null || loja(id) == null)
                    return Erro(404, "not_found", "Merchant not found", out resposta);
                return Ok(new JObject(new JProperty("events", new JArray(eventos.Where(e => (string)e["merchant_id"] == id)
                    .Select(e => { var c = (JObject)e.DeepClone(); c.Remove("merchant_id"); return c; })))), out resposta);
            }

            if (p.Length >= 2 && p[0] == "orders")
            {
                var pedido = Pedidos.FirstOrDefault(o => (string)o["id"] == p[1]);
                if (pedido == null || loja((string)pedido["merchant_id"]) == null)
                    return Erro(404, "not_found", "Order " + p[1] + " not found", out resposta);
                if (metodo == "GET" && p.Length == 2)
                    return Ok(new JObject(new JProperty("order", pedido)), out resposta);
                if (metodo == "PUT" && p.Length == 4 && p[2] == "statuses" && (p[3] == "refuse" || p[3] == "advance"))
                {
                    string atual = (string)pedido["status"];
                    int i = Array.IndexOf(Sequencia, atual);
                    if (p[3] == "refuse")
                    {
                        if (atual != "pending")
                            return Erro(422, "invalid_status", "Order " + p[1] + " is " + atual + " and can no longer be refused", out resposta);
                        pedido["status"] = "refused";
                        pedido["refuse_reason"] = LerCampos(corpo).TryGetValue("reason", out string motivo) ? motivo : "";
                    }
                    else
                    {
                        if (i < 0 || i == Sequencia.Length - 1)
                            return Erro(422, "invalid_status", "Order " + p[1] + " is " + atual + " and can not advance", out resposta);
                        pedido["status"] = Sequencia[i + 1];
                        if (body != null && body.Value<bool?>("drive_call") == true)
                            pedido["drive_call"] = true;
                    }
                    NovoEvento(pedido, "order_status_changed");
                    return 204;
                }
            }

            if (p.Length >= 1 && p[0] == "merchants")
            {
                if (metodo == "GET" && p.Length == 1)
                    return Ok(new JObject(new JProperty("merchants", new JArray(lojasDoToken.Select(loja).Where(l => l != null).Select(SemItens)))), out resposta);
                var mercado = loja(p[1]);
                if (mercado == null)
                    return Erro(404, "not_found", "Merchant not found", out resposta);
                if (metodo == "GET" && p.Length == 2)
                    return Ok(new JObject(new JProperty("merchant", SemItens(mercado))), out resposta);
                if (metodo == "PUT" && p.Length == 3 && p[2] == "temporarily-closed")
                {
                    if (body?["is_closed"]?.Type != JTokenType.Boolean)
                        return Erro(400, "invalid_body", "is_closed must be true or false", out resposta);
                    mercado["temporarily_closed"] = (bool)body["is_closed"] ? "true" : "false";
                    return Ok(new JObject(new JProperty("merchant", SemItens(mercado))), out resposta);
                }

                var itens = ((JArray)mercado["items"]).Cast<JObject>();
                if (metodo == "GET" && p.Length == 3 && p[2] == "items")
                    return Ok(new JObject(new JProperty("items", new JArray(itens.Select(Resumo)))), out resposta);
                if (p.Length >= 4 && p[2] == "items")
                {
                    var item = itens.FirstOrDefault(it => (string)it["pdv_external_id"] == p[3]);
                    if (item == null)
                        return Erro(404, "not_found", "Item " + p[3] + " not found", out resposta);
                    if (metodo == "GET" && p.Length == 4)
                        return Ok(new JObject(new JProperty("item", Detalhe(item))), out resposta);
                    if (metodo == "PUT" && p.Length == 6 && p[4] == "availability" && (p[5] == "available" || p[5] == "unavailable"))
                    {
                        item["available"] = p[5] == "available";
                        return Ok(new JObject(new JProperty("item", Resumo(item))), out resposta);
                    }
                    if (metodo == "PUT" && p.Length == 5 && p[4] == "sizes")
                    {
                        var tamanhos = body?["sizes"] as JArray;
                        var precos = (JArray)item["prices"];
                        if (tamanhos == null || tamanhos.Count == 0 || tamanhos.Any(t => t["price"] == null))
                            return Erro(400, "invalid_body", "sizes must list at least one price", out resposta);
                        for (int i = 0; i < tamanhos.Count; i++)
                        {
                            var tamanho = tamanhos[i]["size_id"] == null ? (i < precos.Count ? precos[i] : null)
                                : precos.FirstOrDefault(x => (int)x["size_id"] == (int)tamanhos[i]["size_id"]);
                            if (tamanho == null)
                                return Erro(404, "not_found", "Size not found", out resposta);
                            tamanho["price"] = tamanhos[i]["price"];
                        }
                        return 204;
                    }
                }
            }

            return Erro(404, "not_found", "Resource not found", out resposta);
        }

        private void NovoEvento(JObject pedido, string evento)
        {
            eventos.Add(new JObject(
                new JProperty("id", "ev-" + proximoEvento++),
                new JProperty("event", evento),
                new JProperty("status", "pending"),
                new JProperty("order_status", pedido["status"]),
                new JProperty("order_id", pedido["id"].ToString()),
                new JProperty("merchant_id", pedido["merchant_id"])));
        }

        private static JObject SemItens(JObject loja)
        {
            var c = (JObject)loja.DeepClone();
            c.Remove("items");
            return c;
        }

        private static JObject Detalhe(JObject item)
        {
            var c = (JObject)item.DeepClone();
            c.Remove("pdv_external_id");
            c.Remove("status");
            return c;
        }

        private static JObject Resumo(JObject item)
        {
            return new JObject(
                new JProperty("id", item["id"]),
                new JProperty("name", item["name"]),
                new JProperty("sequence", item["sequence"]),
                new JProperty("status", item["status"]),
                new JProperty("item_description", item["description"]),
                new JProperty("available", item["available"]),
                new JProperty("not_available", !(bool)item["available"]),
                new JProperty("pdv_external_id", item["pdv_external_id"]));
        }

        private static int Ok(JToken corpo, out JToken resposta)
        {
            resposta = corpo;
            return 200;
        }

        private static int Erro(int status, string codigo, string mensagem, out JToken resposta)
        {
            var erro = new JObject();
            if (codigo != null)
                erro["error_code"] = codigo;
            erro["message"] = mensagem;
            resposta = erro;
            return status;
        }
    }
}

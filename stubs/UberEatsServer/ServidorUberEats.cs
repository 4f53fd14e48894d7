// Stand-in for the Uber Eats marketplace API, its login host and the Google Place Details web
// service, as UberEats.Api.Controller.ServiceController and GooglePlaceAPI (038) call them. One
// HttpListener on http://127.0.0.1:<port>, answering the paths the client sends:
//   POST /oauth/v2/token                 client-credentials form -> {access_token, token_type, expires_in, scope};
//                                        401 {"error":"invalid_client"} for unknown credentials
//   GET  /v1/eats/stores/{store}/created-orders?limit=N   {"orders":[{id,current_state,placed_at}]}, CREATED ones
//   GET  /v1/eats/stores/{store}/canceled-orders          the same for CANCELED orders
//   GET  /v2/eats/order/{id}             the order; the eater's "cpf" of the data file goes out as
//                                        cpf_tax_id {key, ciphertext} encrypted for ChavePublicaCpf
//                                        (RSA-OAEP wrapped AES-256 key; IV + AES-CBC of the CPF as a JSON string)
//   POST /v1/eats/orders/{id}/accept_pos_order | cancel {reason[, details]}   204; 409 unless CREATED
//   GET|POST /v1/eats/store/{store}/status   {name, store_id, status} / {status: ONLINE|PAUSED}
//   GET|PUT  /v2/eats/stores/{store}/menus   the menu document / replace it (204)
//   POST /v2/eats/stores/{store}/menus/items/{item}   {suspension_info} and/or {price_info:{price}} (204)
//   GET  /maps/api/place/details/json?place_id=..&key=..   Google-style {status, result | error_message}
// The marketplace routes need "Authorization: Bearer <token>" (else 401 {"code":"unauthorized"}).
// Clients, store, orders, menu, places and the Google API key are loaded from a JSON data file
// (ubereats.json beside it) and kept in memory, so a status the client sets is what a later read
// returns. An unknown store, order or item gets 404, any other path 404.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Web;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace UberEatsServer
{
    public class ServidorUberEats : ServidorHttp
    {
        private readonly JObject dados;
        private readonly HashSet<string> tokens = new HashSet<string>();

        public ServidorUberEats(int porta, string arquivoDados = null) : base(porta)
        {
            arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ubereats.json");
            dados = JsonConvert.DeserializeObject<JObject>(File.ReadAllText(arquivoDados, Encoding.UTF8),
                new JsonSerializerSettings { DateParseHandling = DateParseHandling.None });
            Url = "http://127.0.0.1:" + porta;
        }

        /// <summary>Base URL (ServiceController.UBER_URL, GooglePlaceAPI.BaseUrl); login at Url + "/oauth/v2/token".</summary>
        public string Url { get; private set; }

        /// <summary>The store's RSA public key (XML); without it orders carry no cpf_tax_id.</summary>
        public string ChavePublicaCpf { get; set; }

        /// <summary>Each request received, as "METHOD /raw/path?query".</summary>
        public List<string> Requisicoes { get; } = new List<string>();

        /// <summary>Every access token given so far stops being accepted.</summary>
        public void ExpirarTokens()
        {
            lock (trava) tokens.Clear();
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            string corpo = LerCorpo(ctx.Request);
            string caminho = ctx.Request.Url.AbsolutePath;
            string metodo = ctx.Request.HttpMethod;
            int status = 200;
            JToken resposta;
            lock (trava)
            {
                Requisicoes.Add(metodo + " " + ctx.Request.RawUrl);
                if (metodo == "POST" && caminho == "/oauth/v2/token")
                    resposta = Token(HttpUtility.ParseQueryString(corpo), ref status);
                else if (metodo == "GET" && caminho == "/maps/api/place/details/json")
                    resposta = Lugar(ctx.Request.QueryString["place_id"], ctx.Request.QueryString["key"]);
                else if (!tokens.Contains((ctx.Request.Headers["Authorization"] ?? "").Replace("Bearer ", "")))
                    resposta = Erro("unauthorized", "Invalid OAuth 2.0 credentials provided.", 401, ref status);
                else
                    resposta = Rota(metodo, caminho.Trim('/').Split('/'), corpo, ctx.Request.QueryString["limit"], ref status);
            }
            Escrever(ctx, status, resposta);
        }

        private JToken Token(System.Collections.Specialized.NameValueCollection form, ref int status)
        {
            bool conhecido = ((JArray)dados["clients"]).Any(c => (string)c["client_id"] == form["client_id"] && (string)c["client_secret"] == form["client_secret"]);
            if (form["grant_type"] != "client_credentials" || !conhecido)
            {
                status = 401;
                return new JObject { ["error"] = "invalid_client", ["error_description"] = "Client authentication failed." };
            }
            string token = Guid.NewGuid().ToString("N");
            tokens.Add(token);
            return new JObject { ["access_token"] = token, ["token_type"] = "Bearer", ["expires_in"] = 2592000, ["scope"] = form["scope"] };
        }

        private JToken Lugar(string placeId, string chave)
        {
            if (string.IsNullOrEmpty(chave) || chave != (string)dados["google_api_key"])
                return new JObject { ["status"] = "REQUEST_DENIED", ["error_message"] = "The provided API key is invalid." };
            if (string.IsNullOrEmpty(placeId))
                return new JObject { ["status"] = "INVALID_REQUEST", ["error_message"] = "Missing the placeid or reference parameter." };
            var lugar = dados["places"][placeId];
            if (lugar == null)
                return new JObject { ["status"] = "NOT_FOUND" };
            return new JObject { ["status"] = "OK", ["result"] = lugar.DeepClone() };
        }

        private JToken Rota(string metodo, string[] c, string corpo, string limite, ref int status)
        {
            string rota = metodo + " " + string.Join("/", c.Select((p, i) => Variavel(c, i) ? "*" : p));
            JObject loja = (JObject)dados["store"];
            if (c.Length > 3 && (c[2] == "stores" || c[2] == "store") && c[3] != (string)loja["store_id"])
                return Erro("not_found", "Store not found.", 404, ref status);

            switch (rota)
            {
                case "GET v1/eats/stores/*/created-orders":
                    return ListaPedidos("CREATED", string.IsNullOrEmpty(limite) ? int.MaxValue : int.Parse(limite));
                case "GET v1/eats/stores/*/canceled-orders":
                    return ListaPedidos("CANCELED", int.MaxValue);
                case "GET v2/eats/order/*":
                    var pedido = Pedido(c[3]);
                    return pedido == null ? Erro("not_found", "Order not found.", 404, ref status) : ComCpfCifrado(pedido);
                case "POST v1/eats/orders/*/accept_pos_order":
                    return MudarEstado(c[3], "ACCEPTED", null, ref status);
                case "POST v1/eats/orders/*/cancel":
                    return MudarEstado(c[3], "CANCELED", JObject.Parse(corpo), ref status);
                case "GET v1/eats/store/*/status":
                    return loja.DeepClone();
                case "POST v1/eats/store/*/status":
                    string novo = (string)JObject.Parse(corpo)["status"];
                    if (novo != "ONLINE" && novo != "PAUSED")
                        return Erro("invalid_request", "Invalid status.", 400, ref status);
                    loja["status"] = novo;
                    return null;
                case "GET v2/eats/stores/*/menus":
                    return dados["menu"].DeepClone();
                case "PUT v2/eats/stores/*/menus":
                    dados["menu"] = JObject.Parse(corpo);
                    status = 204;
                    return null;
                case "POST v2/eats/stores/*/menus/items/*":
                    return MudarItem(c[6], JObject.Parse(corpo), ref status);
            }
            return Erro("not_found", "Route not found.", 404, ref status);
        }

        /// <summary>The ids in a path: store, order and item ids.</summary>
        private static bool Variavel(string[] c, int i)
        {
            return (i == 3 && c.Length > 3) || (i == 6 && c.Length == 7 && c[5] == "items");
        }

        private JArray Pedidos => (JArray)dados["orders"];

        private JObject Pedido(string id) => (JObject)Pedidos.FirstOrDefault(p => (string)p["id"] == id);

        private JObject ListaPedidos(string estado, int limite)
        {
            var lista = Pedidos.Where(p => (string)p["current_state"] == estado).Take(limite)
                .Select(p => new JObject { ["id"] = p["id"], ["current_state"] = p["current_state"], ["placed_at"] = p["placed_at"] });
            return new JObject { ["orders"] = new JArray(lista) };
        }

        private JToken MudarEstado(string id, string estado, JObject motivo, ref int status)
        {
            var pedido = Pedido(id);
            if (pedido == null)
                return Erro("not_found", "Order not found.", 404, ref status);
            if ((string)pedido["current_state"] != "CREATED")
                return Erro("conflict", "Order is " + pedido["current_state"] + ".", 409, ref status);
            if (motivo != null && string.IsNullOrEmpty((string)motivo["reason"]))
                return Erro("invalid_request", "A cancel reason is required.", 400, ref status);
            pedido["current_state"] = estado;
            if (motivo != null)
                pedido["cancel_reason"] = motivo.DeepClone();
            status = 204;
            return null;
        }

        private JToken MudarItem(string id, JObject alteracao, ref int status)
        {
            var item = (JObject)((JArray)dados["menu"]["items"]).FirstOrDefault(i => (string)i["id"] == id);
            if (item == null)
                return Erro("not_found", "Item not found.", 404, ref status);
            if (alteracao["suspension_info"] != null)
                item["suspension_info"] = alteracao["suspension_info"].DeepClone();
            if (alteracao["price_info"]?["price"] != null)
            {
                if (item["price_info"] == null || item["price_info"].Type != JTokenType.Object)
                    item["price_info"] = new JObject();
                item["price_info"]["price"] = alteracao["price_info"]["price"];
            }
            status = 204;
            return null;
        }

        /// <summary>
        /// The order as sent: the eater's plain "cpf" leaves only encrypted, for the store's key.
        /// </summary>
        private JObject ComCpfCifrado(JObject pedido)
        {
            var copia = (JObject)pedido.DeepClone();
            var cliente = copia["eater"] as JObject;
            string cpf = (string)cliente?["cpf"];
            cliente?.Remove("cpf");
            if (cpf != null && !string.IsNullOrEmpty(ChavePublicaCpf))
                cliente["cpf_tax_id"] = Cifrar(JsonConvert.SerializeObject(cpf));
            return copia;
        }

        private JObject Cifrar(string texto)
        {
            using (var aes = Aes.Create())
            using (var rsa = new RSACryptoServiceProvider())
            {
                aes.KeySize = 256;
                aes.GenerateKey();
                aes.GenerateIV();
                rsa.FromXmlString(ChavePublicaCpf);
                byte[] claro = Encoding.UTF8.GetBytes(texto);
                byte[] cifrado;
                using (var cifrador = aes.CreateEncryptor())
                    cifrado = cifrador.TransformFinalBlock(claro, 0, claro.Length);
                return new JObject
                {
                    ["key"] = Convert.ToBase64String(rsa.Encrypt(aes.Key, true)),
                    ["ciphertext"] = Convert.ToBase64String(aes.IV.Concat(cifrado).ToArray())
                };
            }
        }

        private static JObject Erro(string codigo, string mensagem, int codigoHttp, ref int status)
        {
            status = codigoHttp;
            return new JObject { ["code"] = codigo, ["message"] = mensagem };
        }
    }
}

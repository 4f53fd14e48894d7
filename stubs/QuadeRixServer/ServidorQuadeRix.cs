// Stand-in for the QuadeRix marketplace API ("api2") that QuadeRix.Api.Controller.UaiController
// (037) calls. It answers on http://127.0.0.1:<port>/api2 with the paths the client sends:
//   GET status ({"active":…}, no token needed);
//   GET auth/info/{est}, PUT auth/info/{est}/status_estabelecimento/{s};
//   GET auth/estabelecimento/checarVinculoID/{est}, POST auth/estabelecimento/vincular/{code};
//   GET auth/pedidos/{est}?status={s} (order headers), GET auth/pedido/{cod},
//   POST auth/pedido/confirma|cancela|notifica/{cod} (cancela takes {"motivoCancelamento"});
//   GET auth/culinarias, and under auth/cardapio/{est}: GET (whole menu), GET categorias,
//   GET|POST|PUT categoria/…, GET opcoes/{cat}, GET|POST|PUT opcao/…, GET produtos/{cat},
//   GET|POST|PUT produto/…, GET adicionais[/{cat}], GET|POST|PUT adicional/…,
//   DELETE adicional/{cat}/remover/{type} (type 0 removes every type of the category).
// Every auth/ call needs "Authorization: Bearer <token>" with a token of the data file, else 401.
// Answers are {"data":…}; errors {"error_code":…,"message":…} with 400/401/404. Establishments,
// menu and orders are loaded from a JSON data file (quaderix.json beside it) and kept in memory,
// so what the client sets is what a later read returns.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace QuadeRixServer
{
    public class ServidorQuadeRix : ServidorHttp
    {
        private readonly JObject dados;
        private readonly HashSet<string> tokens;

        public ServidorQuadeRix(int porta, string arquivoDados = null) : base(porta)
        {
            arquivoDados = arquivoDados ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quaderix.json");
            dados = JsonConvert.DeserializeObject<JObject>(File.ReadAllText(arquivoDados, Encoding.UTF8),
                new JsonSerializerSettings { DateParseHandling = DateParseHandling.None });
            tokens = new HashSet<string>(dados["tokens"].Values<string>());
            Ativo = (bool)dados["ativo"];
            Url = "http://127.0.0.1:" + porta + "/api2";
        }

        /// <summary>Base URL of the API, to put in ConfigModel.UrlHomologacao / UrlProducao.</summary>
        public string Url { get; private set; }

        /// <summary>What GET status answers as "active".</summary>
        public bool Ativo { get; set; }

        /// <summary>Refuses every token from now on (each call then gets 401).</summary>
        public void RevogarTokens()
        {
            lock (trava) tokens.Clear();
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            string corpo = LerCorpo(ctx.Request);
            int status;
            JToken resposta;
            lock (trava)
            {
                try { status = Rotear(ctx.Request, corpo, out resposta); }
                catch (JsonException) { status = Erro(400, "invalid_json", "Corpo inválido", out resposta); }
            }

            Escrever(ctx, status, resposta);
        }

        private int Rotear(HttpListenerRequest req, string corpo, out JToken resposta)
        {
            string caminho = req.RawUrl.Split('?')[0];
            if (!caminho.StartsWith("/api2/"))
                return Erro(404, "not_found", "Recurso não encontrado", out resposta);
            string[] p = caminho.Substring("/api2/".Length).Split('/').Select(Uri.UnescapeDataString).ToArray();
            string metodo = req.HttpMethod;

            if (metodo == "GET" && p.Length == 1 && p[0] == "status")
                return Ok(null, out resposta, new JObject(new JProperty("active", Ativo)));

            string auth = req.Headers["Authorization"] ?? "";
            if (p[0] != "auth" || !auth.StartsWith("Bearer ") || !tokens.Contains(auth.Substring(7)))
                return Erro(401, "unauthorized", "Token inválido", out resposta);
            p = p.Skip(1).ToArray();
            string rota = metodo + " " + p[0];

            if (rota == "GET culinarias" && p.Length == 1)
                return Ok(dados["culinarias"], out resposta);

            if (p[0] == "estabelecimento" && p.Length == 3)
            {
                if (metodo == "GET" && p[1] == "checarVinculoID")
                {
                    var est = Estabelecimento(p[2]);
                    if (est == null) return Erro(404, "not_found", "Estabelecimento inexistente", out resposta);
                    return Ok(Vinculo(est), out resposta);
                }
                if (metodo == "POST" && p[1] == "vincular")
                {
                    var est = Lista("estabelecimentos").FirstOrDefault(e => (string)e["codigo_vinculo"] == p[2]);
                    if (est == null) return Erro(404, "invalid_token", "Código de vínculo inválido", out resposta);
                    est["vinculado"] = true;
                    return Ok(Vinculo(est), out resposta);
                }
            }

            if (p[0] == "info" && p.Length >= 2)
            {
                var est = Estabelecimento(p[1]);
                if (est == null) return Erro(404, "not_found", "Estabelecimento inexistente", out resposta);
                if (metodo == "PUT" && p.Length == 4 && p[2] == "status_estabelecimento")
                    est["status_estabelecimento"] = int.Parse(p[3]);
                else if (metodo != "GET" || p.Length != 2)
                    return Erro(404, "not_found", "Recurso não encontrado", out resposta);
                return Ok(Sem(est, "codigo_vinculo", "vinculado"), out resposta);
            }

            if (rota == "GET pedidos" && p.Length == 2)
            {
                string filtro = req.QueryString["status"];
                var lista = Lista("pedidos").Where(o => (string)o["id_estabelecimento"] == p[1]
                    && (filtro == null || (string)o["status"]["id"] == filtro));
                return Ok(new JArray(lista.Select(o => Sem(o, "produtos", "usuario", "endereco", "motivo_cancelamento"))), out resposta);
            }

            if (p[0] == "pedido" && p.Length >= 2)
            {
                var pedido = Lista("pedidos").FirstOrDefault(o => (string)o["cod_pedido"] == p[p.Length - 1]);
                if (pedido == null) return Erro(404, "not_found", "Pedido inexistente", out resposta);
                if (metodo == "GET" && p.Length == 2)
                    return Ok(pedido, out resposta);
                if (metodo == "POST" && p.Length == 3)
                {
                    switch (p[1])
                    {
                        case "confirma":
                            pedido["status"] = new JObject(new JProperty("id", 1), new JProperty("status", "Confirmado"));
                            return Ok(pedido["status"], out resposta);
                        case "cancela":
                            pedido["status"] = new JObject(new JProperty("id", 2), new JProperty("status", "Cancelado"));
                            pedido["motivo_cancelamento"] = Corpo(corpo)["motivoCancelamento"];
                            return Ok(pedido["status"], out resposta);
                        case "notifica":
                            pedido["pedido_pronto"] = 1;
                            pedido["data_pedido_pronto"] = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                            return Ok(pedido["status"], out resposta);
                    }
                }
            }

            if (p[0] == "cardapio" && p.Length >= 2)
            {
                if (Estabelecimento(p[1]) == null)
                    return Erro(404, "not_found", "Estabelecimento inexistente", out resposta);
                var q = p.Skip(2).ToArray();
                return Cardapio(metodo, p[1], q, corpo, out resposta);
            }

            return Erro(404, "not_found", "Recurso não encontrado", out resposta);
        }

        /// <summary>The menu of one establishment: q is the path after auth/cardapio/{est}.</summary>
        private int Cardapio(string metodo, string est, string[] q, string corpo, out JToken resposta)
        {
            var categorias = Lista("categorias").Where(c => (string)c["id_estabelecimento"] == est).ToList();
            var idsCategoria = new HashSet<string>(categorias.Select(c => (string)c["id_categoria"]));
            Func<string, List<JObject>> daLoja = nome => Lista(nome).Where(o => idsCategoria.Contains((string)o["id_categoria"])).ToList();
            string rota = metodo + " " + string.Join("/", q.Select((s, i) => i % 2 == 1 && int.TryParse(s, out _) ? "#" : s));

            if (q.Length == 0 && metodo == "GET")
            {
                var produtos = daLoja("produtos");
                return Ok(new JArray(categorias.Select(c =>
                {
                    var copia = (JObject)c.DeepClone();
                    copia["produtos"] = new JArray(produtos.Where(x => (string)x["id_categoria"] == (string)c["id_categoria"]));
                    return copia;
                })), out resposta);
            }
            if (rota == "GET categorias")
                return Ok(new JArray(categorias), out resposta);
            if (rota == "POST categoria/novo")
            {
                var nova = new JObject(new JProperty("id_categoria", ProximoId("categorias", "id_categoria")),
                    new JProperty("id_estabelecimento", int.Parse(est)), new JProperty("opcoes", new JArray()));
                Categoria(nova, Corpo(corpo));
                ((JArray)dados["categorias"]).Add(nova);
                return Ok(nova, out resposta);
            }
            if (q.Length >= 2 && new[] { "categoria", "opcao", "produto", "adicional" }.Contains(q[0]) && !int.TryParse(q[1], out _))
                return Erro(404, "not_found", "Recurso não encontrado", out resposta);

            switch (rota)
            {
                case "GET categoria/#":
                case "PUT categoria/#/status/#":
                case "PUT categoria/#/alterar":
                    {
                        var cat = categorias.FirstOrDefault(c => (string)c["id_categoria"] == q[1]);
                        if (cat == null) return Erro(404, "not_found", "Categoria inexistente", out resposta);
                        if (q.Length == 4) cat["ativo"] = int.Parse(q[3]);
                        if (q.Length == 3) Categoria(cat, Corpo(corpo));
                        return Ok(cat, out resposta);
                    }
                case "GET opcoes/#":
                    return Ok(new JArray(daLoja("opcoes").Where(o => (string)o["id_categoria"] == q[1])), out resposta);
                case "GET produtos/#":
                    return Ok(new JArray(daLoja("produtos").Where(o => (string)o["id_categoria"] == q[1])), out resposta);
                case "GET adicionais":
                    return Ok(new JArray(daLoja("adicionais")), out resposta);
                case "GET adicionais/#":
                    return Ok(new JArray(daLoja("adicionais").Where(o => (string)o["id_categoria"] == q[1])), out resposta);
            }

            // opcao / produto / adicional: GET {id}, POST {cat}/novo, PUT {cat}/alterar/{id},
            // PUT {id}/status/{s}, DELETE (adicional) {cat}/remover/{id}.
            var tipos = new Dictionary<string, string[]> {
                { "opcao", new[] { "opcoes", "id_opcao" } },
                { "produto", new[] { "produtos", "id_produto" } },
                { "adicional", new[] { "adicionais", "id_tipo" } } };
            if (q.Length >= 2 && tipos.ContainsKey(q[0]))
            {
                string lista = tipos[q[0]][0], chave = tipos[q[0]][1];
                var itens = daLoja(lista);
                bool novo = rota == "POST " + q[0] + "/#/novo";
                if (novo || rota == "PUT " + q[0] + "/#/alterar/#" || (q[0] == "adicional" && rota == "DELETE adicional/#/remover/#"))
                {
                    if (!idsCategoria.Contains(q[1])) return Erro(404, "not_found", "Categoria inexistente", out resposta);
                    if (rota.StartsWith("DELETE"))
                    {
                        var remover = itens.Where(o => (string)o["id_categoria"] == q[1] && (q[3] == "0" || (string)o[chave] == q[3])).ToList();
                        if (remover.Count == 0) return Erro(404, "not_found", "Adicional inexistente", out resposta);
                        foreach (var o in remover) o.Remove();
                        return Ok(new JArray(remover.Select(o => o[chave])), out resposta);
                    }
                    JObject item;
                    if (novo)
                    {
                        item = new JObject(new JProperty(chave, ProximoId(lista, chave)));
                        ((JArray)dados[lista]).Add(item);
                    }
                    else
                    {
                        item = itens.FirstOrDefault(o => (string)o[chave] == q[3]);
                        if (item == null) return Erro(404, "not_found", "Item inexistente", out resposta);
                    }
                    foreach (var prop in Corpo(corpo).Properties().Where(x => x.Name != chave))
                        item[prop.Name] = prop.Value;
                    item["id_categoria"] = int.Parse(q[1]);
                    if (q[0] == "produto")
                        item["categoria"] = categorias.First(c => (string)c["id_categoria"] == q[1])["nome"];
                    return Ok(item, out resposta);
                }
                if (rota == "GET " + q[0] + "/#" || (q[0] != "adicional" && rota == "PUT " + q[0] + "/#/status/#"))
                {
                    var item = itens.FirstOrDefault(o => (string)o[chave] == q[1]);
                    if (item == null) return Erro(404, "not_found", "Item inexistente", out resposta);
                    if (q.Length == 4) item["status"] = int.Parse(q[3]);
                    return Ok(item, out resposta);
                }
            }

            return Erro(404, "not_found", "Recurso não encontrado", out resposta);
        }

        /// <summary>Fills a menu category from the body of the create and update calls.</summary>
        private static void Categoria(JObject cat, JObject corpo)
        {
            cat["nome"] = corpo["name"];
            cat["ativo"] = corpo["status"];
            cat["cat_principal"] = corpo["cat_principal"];
            cat["price"] = corpo["price"];
        }

        private List<JObject> Lista(string nome)
        {
            return ((JArray)dados[nome]).Cast<JObject>().ToList();
        }

        private JObject Estabelecimento(string id)
        {
            return Lista("estabelecimentos").FirstOrDefault(e => (string)e["id_estabelecimento"] == id);
        }

        private int ProximoId(string lista, string chave)
        {
            return Lista(lista).Select(o => (int)o[chave]).DefaultIfEmpty(0).Max() + 1;
        }

        private static JObject Vinculo(JObject est)
        {
            return new JObject(new JProperty("id_estabelecimento", est["id_estabelecimento"]),
                new JProperty("vinculado", est["vinculado"]));
        }

        private static JObject Sem(JObject o, params string[] campos)
        {
            var copia = (JObject)o.DeepClone();
            foreach (var c in campos) copia.Remove(c);
            return copia;
        }

        /// <summary>The request body as a JSON object; anything else (a JSON string, say) is a 400.</summary>
        private static JObject Corpo(string corpo)
        {
            if (string.IsNullOrWhiteSpace(corpo)) return new JObject();
            var token = JToken.Parse(corpo);
            if (!(token is JObject obj)) throw new JsonSerializationException("not an object");
            return obj;
        }

        private static int Ok(JToken data, out JToken resposta, JObject inteira = null)
        {
            resposta = inteira ?? new JObject(new JProperty("data", data));
            return 200;
        }

        private static int Erro(int status, string codigo, string mensagem, out JToken resposta)
        {
            resposta = new JObject(new JProperty("error_code", codigo), new JProperty("message", mensagem));
            return status;
        }
    }
}

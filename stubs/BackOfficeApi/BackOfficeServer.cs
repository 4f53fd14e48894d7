// Stand-in for the back-office web API (everything under /softauth) on 127.0.0.1.
//
// WHERE v2 ROUTES GO: in another file of this partial class (e.g. BackOfficeServer.V2.cs) that
// implements `partial void RegistrarRotasV2()` and calls Rota(method, regex, handler) there; its
// data goes in its own "v2" section of backoffice.json (read it through Secao("v2")). v2 routes are
// registered after the authentication and V1-specific routes and before the V1 catch-all, so any
// /softauth/api/v2/... route they add wins over the catch-all. Use TokenValido(p) / SemToken() for
// the bearer check, and Lock is held around every handler.
//
// (004's sale reads, its audit and health-status hosts: RotasApiManager.cs.)
//
// Served here (the V1 client, 013's WebController):
//   POST /softauth/device/add (client_id, device_id form fields): links the device to the client;
//   POST /softauth/authentication/token (grant_type=client_credentials, client_id, client_secret,
//        header device_id): a bearer token; code 64 when the device is not linked to the client;
//   POST /softauth/authentication/user (email, password): login;
//   GET  /softauth/api/testserver;
//   the cash register (api/api-financeiro/caixa-funcoes/abrir, fechar, aberto);
//   GET api/comandos/comandos[/page/N]: the commands still pending for the asking device;
//   every other /softauth/api/<resource> path as a collection kept in memory (section "v1"):
//   GET <resource>[/page/N] in the V1 envelope {code, message, human, data, meta.page, date_sync},
//   GET <resource>/id/N or <resource>/N for one record, GET <resource>/<field>/<value> filtered;
//   POST <resource> (form fields, one form field holding JSON, or a raw JSON body) adds records,
//   PUT <resource>/N updates one; a later GET returns what was written. Fields listed as
//   "obrigatorios" for a resource that are missing or empty answer code 8 with
//   data {field: [messages]}. Calls without a live bearer token answer HTTP 401 with an
//   "Access Token" message (ExpirarTokens / RevogarDispositivo let a test end them).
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

namespace BackOfficeApi
{
    public partial class BackOfficeServer : ServidorHttp
    {
        /// <summary>One request as the handlers see it.</summary>
        public class Pedido
        {
            public string Metodo;
            public string Caminho;
            public Dictionary<string, string> Query;
            public string Corpo;
            /// <summary>Form fields of the body (empty when the body is JSON).</summary>
            public Dictionary<string, string> Campos;
            public System.Collections.Specialized.NameValueCollection Cabecalhos;
            public Match Match;
        }

        public class Resposta
        {
            public Resposta(int status, JToken corpo = null) { Status = status; Corpo = corpo; }
            public int Status;
            public JToken Corpo;
        }

        private class RotaDef
        {
            public string Metodo;
            public Regex Padrao;
            public Func<Pedido, Resposta> Tratar;
        }

        private readonly List<RotaDef> rotas = new List<RotaDef>();
        private readonly JObject dados;
        private readonly Dictionary<string, Tuple<string, DateTime>> tokens = new Dictionary<string, Tuple<string, DateTime>>();

        public BackOfficeServer(int porta, string arquivoDados = null) : base(porta)
        {
            if (arquivoDados == null)
                arquivoDados = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "backoffice.json");
            dados = JObject.Parse(File.ReadAllText(arquivoDados, Encoding.UTF8));
            Url = "http://127.0.0.1:" + porta + "/softauth";
            TamanhoPagina = (int?)Secao("v1")["tamanhoPagina"] ?? 50;

            RegistrarRotasAutenticacao();
            RegistrarRotasV1();
            RegistrarRotasV2();
            RegistrarRotasApiManager();
            // Catch-all of the V1 resources, last so that the routes above win.
            Rota("GET", @"^/softauth/api/(?<r>.+)$", GetRecurso);
            Rota("POST", @"^/softauth/api/(?<r>.+)$", PostRecurso);
            Rota("PUT", @"^/softauth/api/(?<r>.+)/(?<id>\d+)$", PutRecurso);
        }

        /// <summary>The store URL of the clients: "http://127.0.0.1:&lt;port&gt;/softauth".</summary>
        public string Url { get; private set; }

        /// <summary>Records per V1 page (from "v1.tamanhoPagina").</summary>
        public int TamanhoPagina { get; set; }

        /// <summary>The lock every handler runs under.</summary>
        protected object Lock { get { return trava; } }

        partial void RegistrarRotasV2();
        partial void RegistrarRotasApiManager();

        /// <summary>Adds a route: method, regex over the path (no query), handler.</summary>
        protected void Rota(string metodo, string padrao, Func<Pedido, Resposta> tratar)
        {
            rotas.Add(new RotaDef { Metodo = metodo, Padrao = new Regex(padrao, RegexOptions.IgnoreCase), Tratar = tratar });
        }

        /// <summary>A top-level section of the data file, made when missing.</summary>
        protected JObject Secao(string nome)
        {
            var s = dados[nome] as JObject;
            if (s == null)
                dados[nome] = s = new JObject();
            return s;
        }

        /// <summary>Ends every access token issued so far, as their lifetime would.</summary>
        public void ExpirarTokens()
        {
            lock (trava)
                foreach (string t in tokens.Keys.ToList())
                    tokens[t] = Tuple.Create(tokens[t].Item1, DateTime.MinValue);
        }

        /// <summary>Unlinks a device from its client and ends the tokens issued to it.</summary>
        public void RevogarDispositivo(string deviceId)
        {
            lock (trava)
            {
                foreach (JObject c in Clientes)
                {
                    var lista = (JArray)c["dispositivos"];
                    foreach (var d in lista.Where(d => (string)d == deviceId).ToList())
                        d.Remove();
                }
                foreach (string t in tokens.Keys.ToList())
                    if (tokens[t].Item1 == deviceId)
                        tokens.Remove(t);
            }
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
                    Escrever(ctx, r.Status, r.Corpo);
                }
                catch (Exception ex)
                {
                    try { Escrever(ctx, 500, new JObject { ["code"] = 0, ["message"] = ex.Message, ["human"] = ex.Message }); } catch (Exception) { }
                }
            });
        }

        private Resposta Responder(HttpListenerRequest req)
        {
            string bruto = req.RawUrl;
            int q = bruto.IndexOf('?');
            var p = new Pedido
            {
                Metodo = req.HttpMethod,
                Caminho = Uri.UnescapeDataString(q < 0 ? bruto : bruto.Substring(0, q)).TrimEnd('/'),
                Query = LerCampos(q < 0 ? "" : bruto.Substring(q + 1)),
                Corpo = LerCorpo(req),
                Cabecalhos = req.Headers,
            };
            p.Campos = (req.ContentType ?? "").Contains("x-www-form-urlencoded") ? LerCampos(p.Corpo) : new Dictionary<string, string>();
            foreach (RotaDef r in rotas)
            {
                if (!string.Equals(r.Metodo, p.Metodo, StringComparison.OrdinalIgnoreCase))
                    continue;
                Match m = r.Padrao.Match(p.Caminho);
                if (!m.Success)
                    continue;
                p.Match = m;
                return r.Tratar(p);
            }
            return new Resposta(404, Envelope(0, "Rota não encontrada: " + p.Metodo + " " + p.Caminho));
        }

        // ---------------------------------------------------------------- authentication

        private IEnumerable<JObject> Clientes { get { return Secao("autenticacao")["clientes"].Cast<JObject>(); } }

        /// <summary>True when the request carries a live bearer token.</summary>
        protected bool TokenValido(Pedido p)
        {
            string auth = p.Cabecalhos["Authorization"] ?? "";
            Tuple<string, DateTime> t;
            return auth.StartsWith("Bearer ") && tokens.TryGetValue(auth.Substring(7), out t) && t.Item2 > DateTime.UtcNow;
        }

        /// <summary>The answer to a call without a live token (the client looks for "Access Token").</summary>
        protected static Resposta SemToken()
        {
            return new Resposta(401, Envelope(0, "Access Token inválido ou expirado", "Acesso não autorizado: Access Token inválido ou expirado"));
        }

        protected static JObject Envelope(int code, string message, string human = null, JToken data = null)
        {
            var o = new JObject { ["code"] = code, ["message"] = message, ["human"] = human ?? message };
            if (data != null)
                o["data"] = data;
            return o;
        }

        private static string Campo(Pedido p, string nome)
        {
            string v;
            return p.Campos.TryGetValue(nome, out v) ? v : null;
        }

        private void RegistrarRotasAutenticacao()
        {
            Rota("POST", @"^/softauth/device/add$", p =>
            {
                JObject c = Clientes.FirstOrDefault(x => (string)x["client_id"] == Campo(p, "client_id"));
                string device = Campo(p, "device_id");
                if (c == null || string.IsNullOrEmpty(device))
                    return new Resposta(200, Envelope(2, "Cliente não encontrado", "Cliente ou dispositivo inválido"));
                var lista = (JArray)c["dispositivos"];
                if (!lista.Any(d => (string)d == device))
                    lista.Add(device);
                return new Resposta(200, Envelope(1, "Dispositivo adicionado", null, new JObject
                {
                    ["client_id"] = c["client_id"],
                    ["client_secret"] = c["client_secret"],
                    ["device_id"] = device,
                    ["device_name"] = device,
                    ["empresa_id"] = c["empresa_id"],
                    ["empresa_name"] = c["empresa_name"],
                    ["resources"] = new JObject { ["url_base"] = Url, ["pasta_xmls"] = c["pasta_xmls"] },
                }));
            });

            Rota("POST", @"^/softauth/authentication/token$", p =>
            {
                JObject c = Clientes.FirstOrDefault(x => (string)x["client_id"] == Campo(p, "client_id") && (string)x["client_secret"] == Campo(p, "client_secret"));
                if (Campo(p, "grant_type") != "client_credentials" || c == null)
                    return new Resposta(200, Envelope(2, "Credenciais inválidas", "Cliente ou senha inválidos"));
                string device = p.Cabecalhos["device_id"];
                if (!((JArray)c["dispositivos"]).Any(d => (string)d == device))
                    return new Resposta(200, Envelope(64, "Dispositivo não vinculado", "O dispositivo não está vinculado a este cliente"));
                int duracao = (int?)Secao("autenticacao")["duracaoToken"] ?? 3600;
                string token = Guid.NewGuid().ToString("N");
                tokens[token] = Tuple.Create(device, DateTime.UtcNow.AddSeconds(duracao));
                return new Resposta(200, Envelope(1, "Token gerado", null, new JObject
                {
                    ["token"] = token, ["expires_in"] = duracao, ["type"] = "Bearer", ["scope"] = "",
                }));
            });

            Rota("POST", @"^/softauth/authentication/user$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                JObject u = Secao("autenticacao")["usuarios"].Cast<JObject>()
                    .FirstOrDefault(x => (string)x["email"] == Campo(p, "email") && (string)x["password"] == Campo(p, "password"));
                if (u == null)
                    return new Resposta(200, Envelope(2, "Usuário ou senha inválidos"));
                return new Resposta(200, Envelope(1, "Login efetuado", null, new JObject
                {
                    ["user_id"] = u["user_id"], ["username"] = u["email"], ["name"] = u["name"],
                }));
            });
        }

        // ---------------------------------------------------------------- V1

        private void RegistrarRotasV1()
        {
            Rota("GET", @"^/softauth/api/testserver$", p => TokenValido(p) ? new Resposta(200, Envelope(1, "Servidor online")) : SemToken());

            // Cash register: opening adds a record with status "aberto", closing marks the open one
            // closed, "aberto" reads the open one.
            Rota("POST", @"^/softauth/api/api-financeiro/caixa-funcoes/abrir$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                JArray caixas = Colecao("api-financeiro/caixa-funcoes");
                if (caixas.Any(c => (string)c["status"] == "aberto"))
                    return new Resposta(200, Envelope(8, "Dados inválidos", null, new JObject { ["caixa"] = new JArray("Já existe um caixa aberto.") }));
                JObject novo = LerRegistros(p).FirstOrDefault() ?? new JObject();
                novo["id"] = ProximoId(caixas);
                novo["status"] = "aberto";
                caixas.Add(novo);
                return new Resposta(200, Envelope(1, "Caixa aberto", null, novo["id"]));
            });
            Rota("POST", @"^/softauth/api/api-financeiro/caixa-funcoes/fechar$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                JObject aberto = Colecao("api-financeiro/caixa-funcoes").Cast<JObject>().FirstOrDefault(c => (string)c["status"] == "aberto");
                if (aberto == null)
                    return new Resposta(200, Envelope(8, "Dados inválidos", null, new JObject { ["caixa"] = new JArray("Não há caixa aberto.") }));
                foreach (var kv in LerRegistros(p).FirstOrDefault() ?? new JObject())
                    if (kv.Key != "id") aberto[kv.Key] = kv.Value;
                aberto["status"] = "fechado";
                return new Resposta(200, Envelope(1, "Caixa fechado", null, aberto["id"]));
            });
            Rota("GET", @"^/softauth/api/api-financeiro/caixa-funcoes/aberto$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                JObject aberto = Colecao("api-financeiro/caixa-funcoes").Cast<JObject>().FirstOrDefault(c => (string)c["status"] == "aberto");
                var o = Envelope(1, aberto == null ? "Nenhum caixa aberto" : "Caixa aberto", null, aberto ?? (JToken)new JArray());
                return new Resposta(200, o);
            });

            // The commands' listing: a device (its device_id header) gets those addressed to it that
            // are still pending (no status, or "pendente"); received and finished ones are not listed again.
            Rota("GET", @"^/softauth/api/comandos/comandos(/page/(?<n>\d+))?$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                string device = p.Cabecalhos["device_id"];
                var pendentes = Colecao("comandos/comandos").Cast<JObject>().Where(c => (string)c["dispositivo_destino"] == device
                    && (string.IsNullOrEmpty((string)c["status"]) || string.Equals((string)c["status"], "pendente", StringComparison.OrdinalIgnoreCase))).ToList();
                return new Resposta(200, Pagina(pendentes, p.Match.Groups["n"].Success ? long.Parse(p.Match.Groups["n"].Value) : 1));
            });
        }

        private JObject Recursos { get { var v1 = Secao("v1"); if (v1["recursos"] == null) v1["recursos"] = new JObject(); return (JObject)v1["recursos"]; } }

        /// <summary>The resource name a path addresses ("vendas/filtro" may be an alias of "vendas/vendas").</summary>
        private string NomeRecurso(string caminho)
        {
            string nome = caminho.Trim('/');
            var alias = Recursos[nome]?["alias"];
            return alias != null ? (string)alias : nome;
        }

        private JObject Recurso(string nome)
        {
            nome = NomeRecurso(nome);
            var r = Recursos[nome] as JObject;
            if (r == null)
                Recursos[nome] = r = new JObject { ["itens"] = new JArray() };
            if (r["itens"] == null)
                r["itens"] = new JArray();
            return r;
        }

        private JArray Colecao(string nome) { return (JArray)Recurso(nome)["itens"]; }

        private static long ProximoId(JArray itens)
        {
            return itens.Count == 0 ? 1 : itens.Max(i => (long?)i["id"] ?? 0) + 1;
        }

        /// <summary>The known resource that the path starts with (longest), and the rest of the path.</summary>
        private string Separar(string r, out string resto)
        {
            string achado = Recursos.Properties().Select(x => x.Name)
                .Where(n => r == n || r.StartsWith(n + "/"))
                .OrderByDescending(n => n.Length).FirstOrDefault();
            if (achado == null)
            {
                // Unknown resource: the last "/<number>" or "/id/<number>" is the id.
                Match m = Regex.Match(r, @"^(?<n>.+?)(?<resto>/(id/)?\d+)?$");
                achado = m.Groups["n"].Value;
            }
            resto = r.Length > achado.Length ? r.Substring(achado.Length + 1) : "";
            return achado;
        }

        private Resposta GetRecurso(Pedido p)
        {
            if (!TokenValido(p)) return SemToken();
            string r = p.Match.Groups["r"].Value;
            long pagina = 1;
            Match mp = Regex.Match(r, @"^(?<r>.*)/page/(?<n>\d+)$");
            if (mp.Success)
            {
                r = mp.Groups["r"].Value;
                pagina = long.Parse(mp.Groups["n"].Value);
            }
            string resto;
            string nome = Separar(r, out resto);
            IEnumerable<JObject> itens = Colecao(nome).Cast<JObject>();

            string[] partes = resto.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries);
            if (partes.Length == 1 && Regex.IsMatch(partes[0], @"^\d+$") || partes.Length == 2 && partes[0] == "id")
            {
                JObject um = itens.FirstOrDefault(i => (string)i["id"] == partes[partes.Length - 1]);
                if (um == null)
                    return new Resposta(200, Envelope(2, "Registro não encontrado"));
                return new Resposta(200, Pagina(new[] { um }, 1));
            }
            for (int i = 0; i + 1 < partes.Length; i += 2)
            {
                string campo = partes[i], valor = partes[i + 1];
                itens = itens.Where(x => x[campo] != null && ((string)x[campo]).StartsWith(valor)).ToList();
            }
            foreach (var kv in p.Query)
                if (kv.Key != "page" && kv.Key != "gzip" && kv.Value != "" && kv.Value != "0")
                    itens = itens.Where(x => x[kv.Key] == null || ((string)x[kv.Key]).StartsWith(kv.Value)).ToList();
            return new Resposta(200, Pagina(itens.ToList(), pagina));
        }

        /// <summary>The V1 envelope of one page; meta.page.count is the number of pages.</summary>
        private JObject Pagina(IList<JObject> itens, long pagina)
        {
            int tamanho = Math.Max(1, TamanhoPagina);
            long paginas = (itens.Count + tamanho - 1) / tamanho;
            var data = new JArray(itens.Skip((int)((pagina - 1) * tamanho)).Take(tamanho).Select(i => i.DeepClone()));
            var o = Envelope(1, data.Count == 0 ? "Nenhum registro encontrado" : "Sucesso", null, data);
            o["meta"] = new JObject
            {
                ["page"] = new JObject
                {
                    ["current"] = pagina,
                    ["prev"] = pagina > 1 ? (pagina - 1).ToString(CultureInfo.InvariantCulture) : null,
                    ["next"] = pagina < paginas ? (JToken)(pagina + 1) : JValue.CreateNull(),
                    ["count"] = paginas,
                }
            };
            o["date_sync"] = Math.Floor((DateTime.UtcNow - new DateTime(1970, 1, 1)).TotalSeconds);
            return o;
        }

        /// <summary>
        /// The records a write carries: a raw JSON body, a form field whose value is JSON (object or
        /// array), or the form fields themselves as one record.
        /// </summary>
        private static List<JObject> LerRegistros(Pedido p)
        {
            string corpo = (p.Corpo ?? "").Trim();
            if (p.Campos.Count == 0 && (corpo.StartsWith("{") || corpo.StartsWith("[")))
                return Registros(JToken.Parse(corpo));
            if (p.Campos.Count == 1)
            {
                string v = p.Campos.Values.First().Trim();
                if (v.StartsWith("{") || v.StartsWith("["))
                {
                    try { return Registros(JToken.Parse(v)); } catch (JsonException) { }
                }
            }
            var o = new JObject();
            foreach (var kv in p.Campos)
                o[kv.Key] = kv.Value;
            return new List<JObject> { o };
        }

        private static List<JObject> Registros(JToken t)
        {
            if (t is JArray)
                return t.OfType<JObject>().ToList();
            return t is JObject ? new List<JObject> { (JObject)t } : new List<JObject>();
        }

        /// <summary>Code 8 with data {field: [messages]} for each required field missing or empty.</summary>
        private static JObject Validar(JObject recurso, IEnumerable<JObject> registros)
        {
            var erros = new JObject();
            foreach (JObject reg in registros)
                foreach (string campo in (recurso["obrigatorios"] ?? new JArray()).Select(c => (string)c))
                    if (reg[campo] == null || reg[campo].Type == JTokenType.Null || (string)reg[campo] == "")
                        erros[campo] = new JArray("O campo " + campo + " é obrigatório.");
            return erros.Count == 0 ? null : Envelope(8, "Dados inválidos", "Os dados enviados são inválidos", erros);
        }

        private Resposta PostRecurso(Pedido p)
        {
            if (!TokenValido(p)) return SemToken();
            JObject recurso = Recurso(p.Match.Groups["r"].Value);
            List<JObject> registros = LerRegistros(p);
            JObject erro = Validar(recurso, registros);
            if (erro != null)
                return new Resposta(200, erro);
            JArray itens = (JArray)recurso["itens"];
            var ids = new JArray();
            foreach (JObject reg in registros)
            {
                long id = (long?)reg["id"] ?? 0;
                JObject existente = id == 0 ? null : itens.Cast<JObject>().FirstOrDefault(i => (long?)i["id"] == id);
                if (existente != null)
                    existente.Merge(reg);
                else
                {
                    if (id == 0)
                        reg["id"] = id = ProximoId(itens);
                    itens.Add(reg);
                }
                ids.Add(id);
            }
            // A single write answers its id as "data" (or {<key>: id} when the data file names the
            // resource's own id key, e.g. venda_id); a batch answers the list of ids.
            JToken data = ids;
            if (ids.Count == 1)
                data = recurso["chaveRetorno"] != null ? new JObject { [(string)recurso["chaveRetorno"]] = ids[0] } : ids[0];
            return new Resposta(200, Envelope(1, "Cadastrado com sucesso", null, data));
        }

        private Resposta PutRecurso(Pedido p)
        {
            if (!TokenValido(p)) return SemToken();
            JObject recurso = Recurso(p.Match.Groups["r"].Value);
            long id = long.Parse(p.Match.Groups["id"].Value);
            JObject existente = ((JArray)recurso["itens"]).Cast<JObject>().FirstOrDefault(i => (long?)i["id"] == id);
            if (existente == null)
                return new Resposta(200, Envelope(2, "Registro não encontrado"));
            List<JObject> registros = LerRegistros(p);
            var novo = (JObject)existente.DeepClone();
            foreach (JObject reg in registros)
                novo.Merge(reg);
            JObject erro = Validar(recurso, new[] { novo });
            if (erro != null)
                return new Resposta(200, erro);
            novo["id"] = id;
            existente.Replace(novo);
            return new Resposta(200, Envelope(1, "Atualizado com sucesso", null, id));
        }
    }
}

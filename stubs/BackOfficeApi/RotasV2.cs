// The v2 routes of the back-office stand-in (/softauth/api/v2/...), the ones 032_DorvoTiaLib's
// Refit clients call, with their data in the "v2" section of backoffice.json:
//   "tamanhoPagina" (records per page when the call sends none) and "colecoes", one array per
//   resource path (clientes/clientes, clientes/contato, clientes/financeiro/detalhe, funcionarios,
//   produtos/grupos, produtos/produtos, restaurantes/produtos-combo, nfenfce/vinculos-fiscais,
//   empresa/configuracao-chaves, vendas).
// Every call needs a live bearer token (401 otherwise) and the header "Api-Version: v2" (400
// otherwise). GET <resource> answers a page {current_page, data, first_page_url, from, last_page,
// last_page_url, next_page_url (null on the last page), path, per_page, prev_page_url, to, total,
// date_sync} for page / per_page (or perPage); any other query field filters on the record's field
// of that name (empty values ignored), data_inicial/data_final (yyyy-MM-dd) keep the sales whose
// api_data_hora_venda falls on those days or between them, ultima_sincronizacao=N keeps the
// records written after the unix time N. nfenfce/vinculos-fiscais answers the older envelope {code, message, data, meta.page
// {current, prev, next, count}, date_sync}. <resource>/N is one record (clientes/clientes/
// ultima_sincronizacao/N the incremental list). Sales: POST vendas stores the JSON body with a new
// id (answering data [{id}]), pre-vendas lists them, completa/{id} reads one (bloquear=true locks
// it; a locked one answers 423 {error}), desbloquear/{guid} unlocks, consultar/{guid} tells whether
// the sale and its note exist, totalizador sums a cash register's payments. A POST under the guid of
// a pre-sale still numbered pays it (FecharPreVenda).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace BackOfficeApi
{
    public partial class BackOfficeServer
    {
        private static readonly HashSet<string> ParametrosPagina = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
            { "page", "per_page", "perPage", "gzip", "ultima_sincronizacao", "bloquear" };

        private JArray ColecaoV2(string nome)
        {
            var colecoes = Secao("v2")["colecoes"] as JObject;
            if (colecoes == null)
                Secao("v2")["colecoes"] = colecoes = new JObject();
            if (!(colecoes[nome] is JArray itens))
                colecoes[nome] = itens = new JArray();
            return itens;
        }

        private static long Agora() => DateTimeOffset.UtcNow.ToUnixTimeSeconds();

        /// <summary>Token and version checks shared by every v2 route.</summary>
        private Func<Pedido, Resposta> V2(Func<Pedido, Resposta> tratar)
        {
            return p =>
            {
                if (!TokenValido(p)) return SemToken();
                if (p.Cabecalhos["Api-Version"] != "v2")
                    return new Resposta(400, new JObject { ["error"] = "Api-Version v2 esperada" });
                return tratar(p);
            };
        }

        private static int Inteiro(Dictionary<string, string> q, string nome, int padrao)
        {
            return q.TryGetValue(nome, out var v) && int.TryParse(v, out var n) && n > 0 ? n : padrao;
        }

        private List<JObject> Filtrar(string recurso, Dictionary<string, string> query)
        {
            IEnumerable<JObject> itens = ColecaoV2(recurso).Cast<JObject>();
            foreach (var kv in query.Where(kv => !ParametrosPagina.Contains(kv.Key) && !kv.Key.StartsWith("data_") && kv.Value != ""))
                itens = itens.Where(i => string.Equals(i[kv.Key]?.ToString(), kv.Value, StringComparison.OrdinalIgnoreCase));
            // data_inicial / data_final: the sale's day (api_data_hora_venda) within the range.
            if (query.TryGetValue("data_inicial", out var inicio) && DateTime.TryParse(inicio, CultureInfo.InvariantCulture, DateTimeStyles.None, out var desdeDia))
                itens = itens.Where(i => DiaVenda(i) >= desdeDia.Date);
            if (query.TryGetValue("data_final", out var fim) && DateTime.TryParse(fim, CultureInfo.InvariantCulture, DateTimeStyles.None, out var ateDia))
                itens = itens.Where(i => DiaVenda(i) <= ateDia.Date);
            if (query.TryGetValue("ultima_sincronizacao", out var ts) && long.TryParse(ts, out var desde))
                itens = itens.Where(i => ((long?)i["date_sync"] ?? 0) > desde);
            return itens.ToList();
        }

        private static DateTime DiaVenda(JObject venda)
        {
            return DateTime.TryParse((string)venda["api_data_hora_venda"], CultureInfo.InvariantCulture, DateTimeStyles.None, out var d) ? d.Date : DateTime.MinValue;
        }

        private JObject PaginaV2(string caminho, List<JObject> itens, Dictionary<string, string> query)
        {
            int porPagina = Inteiro(query, "per_page", Inteiro(query, "perPage", (int?)Secao("v2")["tamanhoPagina"] ?? 50));
            int pagina = Inteiro(query, "page", 1);
            int ultima = Math.Max(1, (itens.Count + porPagina - 1) / porPagina);
            var dadosPagina = itens.Skip((pagina - 1) * porPagina).Take(porPagina).ToList();
            string url = Url.Substring(0, Url.Length - "/softauth".Length) + caminho;
            Func<int, JToken> link = n => n < 1 || n > ultima ? null : (JToken)(url + "?page=" + n);
            return new JObject
            {
                ["current_page"] = pagina,
                ["data"] = new JArray(dadosPagina),
                ["first_page_url"] = link(1),
                ["from"] = dadosPagina.Count == 0 ? 0 : (pagina - 1) * porPagina + 1,
                ["last_page"] = ultima,
                ["last_page_url"] = link(ultima),
                ["next_page_url"] = link(pagina + 1),
                ["path"] = url,
                ["per_page"] = porPagina,
                ["prev_page_url"] = link(pagina - 1),
                ["to"] = dadosPagina.Count == 0 ? 0 : (pagina - 1) * porPagina + dadosPagina.Count,
                ["total"] = itens.Count,
                ["date_sync"] = Agora(),
            };
        }

        private JObject Venda(string chave)
        {
            return ColecaoV2("vendas").Cast<JObject>().FirstOrDefault(v => (string)v["id"] == chave || (string)v["api_guid"] == chave);
        }

        /// <summary>
        /// A sale posted under the guid of a pre-sale whose number (numero_pre_venda) is not cleared
        /// is that pre-sale paid at a till: the fields sent replace its own (its lines and payments
        /// also under the names completa answers them by), and it stays in the tills' pre-sale list
        /// (pre_venda_pdv) until a post clears its number. False for any other sale.
        /// </summary>
        private bool FecharPreVenda(JObject preVenda, JObject venda)
        {
            Func<JObject, bool> numerada = v => long.TryParse((string)v["numero_pre_venda"], out var n) && n > 0;
            if (!numerada(preVenda)) return false;
            foreach (JObject produto in venda["produtos"].OfType<JObject>())
            {
                produto["valor_inicial"] = produto["preco"];
                produto["valor_liquido_unitario"] = produto["preco"];
            }
            foreach (JObject pagamento in venda["pagamentos"].OfType<JObject>())
                pagamento["forma_pagamento_nome"] = pagamento["api_nome_pagamento"];
            preVenda.Merge(venda, new JsonMergeSettings { MergeArrayHandling = MergeArrayHandling.Replace });
            preVenda["pre_venda_pdv"] = numerada(preVenda);
            preVenda["date_sync"] = Agora();
            return true;
        }

        partial void RegistrarRotasV2()
        {
            Rota("GET", @"^/softauth/api/v2/nfenfce/vinculos-fiscais$", V2(p =>
            {
                var pagina = PaginaV2(p.Caminho, Filtrar("nfenfce/vinculos-fiscais", p.Query), p.Query);
                int atual = (int)pagina["current_page"], ultima = (int)pagina["last_page"];
                return new Resposta(200, new JObject
                {
                    ["code"] = 1,
                    ["message"] = "OK",
                    ["data"] = pagina["data"],
                    ["meta"] = new JObject { ["page"] = new JObject
                    {
                        ["current"] = atual,
                        ["prev"] = atual > 1 ? (JToken)(atual - 1) : null,
                        ["next"] = atual < ultima ? (JToken)(atual + 1) : null,
                        ["count"] = ultima,
                    } },
                    ["date_sync"] = pagina["date_sync"],
                });
            }));

            Rota("GET", @"^/softauth/api/v2/clientes/clientes/ultima_sincronizacao/(?<ts>\d*)$", V2(p =>
            {
                p.Query["ultima_sincronizacao"] = p.Match.Groups["ts"].Value;
                return new Resposta(200, PaginaV2(p.Caminho, Filtrar("clientes/clientes", p.Query), p.Query));
            }));

            // Sales.
            Rota("POST", @"^/softauth/api/v2/vendas$", V2(p =>
            {
                JObject venda;
                try { venda = JObject.Parse(p.Corpo); }
                catch (Exception) { return new Resposta(422, new JObject { ["error"] = "Corpo JSON inválido" }); }
                var erros = new JObject();
                foreach (string campo in new[] { "guid", "produtos", "pagamentos" })
                    if (venda[campo] == null || !venda[campo].HasValues && venda[campo].ToString() == "")
                        erros[campo] = new JArray("O campo " + campo + " é obrigatório.");
                if (erros.HasValues)
                    return new Resposta(422, new JObject { ["errors"] = erros });
                JObject existente = Venda((string)venda["guid"]);
                if (existente != null && FecharPreVenda(existente, venda))
                    return new Resposta(200, new JObject { ["current_page"] = 1, ["data"] = new JArray(new JObject { ["id"] = existente["id"] }), ["last_page"] = 1 });
                if (existente != null)
                    return new Resposta(422, new JObject { ["error"] = "Venda finalizada e não disponível para alteração." });
                JArray vendas = ColecaoV2("vendas");
                venda["id"] = vendas.Select(v => (long?)v["id"] ?? 0).DefaultIfEmpty(0).Max() + 1;
                venda["api_guid"] = venda["guid"];
                venda["date_sync"] = Agora();
                vendas.Add(venda);
                return new Resposta(200, new JObject { ["current_page"] = 1, ["data"] = new JArray(new JObject { ["id"] = venda["id"] }), ["last_page"] = 1 });
            }));
            Rota("GET", @"^/softauth/api/v2/vendas/pre-vendas$", V2(p =>
                new Resposta(200, PaginaV2(p.Caminho, Filtrar("vendas", p.Query), p.Query))));
            Rota("GET", @"^/softauth/api/v2/vendas/completa/(?<id>[^/]+)$", V2(p =>
            {
                JObject venda = Venda(p.Match.Groups["id"].Value);
                if (venda == null)
                    return new Resposta(404, new JObject { ["error"] = "Venda não encontrada." });
                bool bloquear = p.Query.TryGetValue("bloquear", out var b) && b.Equals("true", StringComparison.OrdinalIgnoreCase);
                if (bloquear && (bool?)venda["bloqueada"] == true)
                    return new Resposta(423, new JObject { ["error"] = "Venda bloqueada em outro dispositivo." });
                if (bloquear)
                    venda["bloqueada"] = true;
                return new Resposta(200, new JObject { ["current_page"] = 1, ["data"] = new JArray(venda), ["last_page"] = 1 });
            }));
            Rota("POST", @"^/softauth/api/v2/vendas/desbloquear/(?<guid>[^/]+)$", V2(p =>
            {
                JObject venda = Venda(p.Match.Groups["guid"].Value);
                if (venda == null)
                    return new Resposta(404, new JObject { ["error"] = "Venda não encontrada." });
                venda["bloqueada"] = false;
                return new Resposta(200, new JObject { ["message"] = "Venda desbloqueada." });
            }));
            Rota("GET", @"^/softauth/api/v2/vendas/consultar/(?<guid>[^/]+)$", V2(p =>
            {
                JObject venda = Venda(p.Match.Groups["guid"].Value);
                var consulta = new JObject
                {
                    ["venda"] = venda != null,
                    ["nota"] = !string.IsNullOrEmpty((string)venda?["chave_acesso"]),
                    ["modelo"] = "65",
                    ["chave_acesso"] = venda?["chave_acesso"],
                    ["numero"] = venda?["numero_nfe"],
                    ["serie"] = venda?["serie"],
                };
                return new Resposta(200, new JObject { ["current_page"] = 1, ["data"] = new JArray(consulta), ["last_page"] = 1 });
            }));
            Rota("GET", @"^/softauth/api/v2/vendas/totalizador$", V2(p =>
            {
                var vendas = ColecaoV2("vendas").Cast<JObject>()
                    .Where(v => !p.Query.TryGetValue("caixa_id", out var c) || c == "" || (string)v["caixa_funcoes_id"] == c)
                    .Where(v => (bool?)v["cancelada"] != true).ToList();
                var pagamentos = vendas.SelectMany(v => (v["pagamentos"] as JArray ?? new JArray()).Cast<JObject>()).ToList();
                Func<JObject, decimal> valor = pg => decimal.TryParse((string)pg["valor"], NumberStyles.Any, CultureInfo.InvariantCulture, out var d) ? d : 0;
                string total = pagamentos.Sum(valor).ToString("0.00", CultureInfo.InvariantCulture);
                return new Resposta(200, new JObject
                {
                    ["vendas_faturamento_total"] = new JObject { ["total_valor_venda_liquido"] = total, ["total_valor_desconto"] = "0.00", ["total_valor_taxa_servico"] = "0.00" },
                    ["vendas_forma_pagamento"] = new JArray(pagamentos.GroupBy(pg => (string)pg["api_nome_pagamento"] ?? "")
                        .Select(g => new JObject { ["nome"] = g.Key, ["valor"] = g.Sum(valor).ToString("0.00", CultureInfo.InvariantCulture) })),
                });
            }));

            // Every other v2 resource: one record by id, or the paged, filtered list.
            Rota("GET", @"^/softauth/api/v2/(?<r>.+)/(?<id>\d+)$", V2(p =>
            {
                var registro = ColecaoV2(p.Match.Groups["r"].Value).Cast<JObject>().FirstOrDefault(i => (string)i["id"] == p.Match.Groups["id"].Value);
                return registro == null ? new Resposta(404, new JObject { ["error"] = "Registro não encontrado." }) : new Resposta(200, registro);
            }));
            Rota("GET", @"^/softauth/api/v2/(?<r>.+)$", V2(p =>
                new Resposta(200, PaginaV2(p.Caminho, Filtrar(p.Match.Groups["r"].Value, p.Query), p.Query))));
        }
    }
}

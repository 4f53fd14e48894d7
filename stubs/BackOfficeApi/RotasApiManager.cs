// The routes of the back-office stand-in that 004_CalraRioApiManager reads beyond the plain V1
// collections, and the two other hosts 004 calls, served here on their own paths:
//   V1 sales (answered from the sales stored by POST /softauth/api/vendas/vendas, the "venda" form
//   field as 013's ControllerPedidoVendaInsert sends it):
//   GET  /softauth/api/vendas/vendas/pre-venda[/page/N]: the pre-sale list rows (flags as booleans,
//        the sale's date as text, valor the items' net total), filtered by numero_nfce, serie,
//        numero_documento, numero_pre_venda, caixa_funcoes_id (0 = any), faturada, cancelada,
//        data_inicial/data_final (yyyy-MM-dd, empty = any), pendente=true, pre_venda_pdv=true (sales
//        with a pre-sale number), inutilizada=false (leaves voided ones out);
//   GET  /softauth/api/vendas/vendas/completa/{id}[?bloquear=…]: the whole sale (items named from
//        produtos/produtos, payments); reading it locks it unless bloquear=false, and a locking read
//        of a locked sale is refused (code 2);
//   POST /softauth/api/vendas/desbloquear/{guid}: unlocks it;
//   GET  /softauth/api/vendas/filtrar-nota?id=N | numero_nfe, serie, modelo, ambiente, data_venda:
//        the whole sale (without locking);
//   GET  /softauth/api/vendas/vendas/consulta/{guid}: {id, api_guid, nota, chave_acesso, numero_nfe,
//        serie}; the access key is the one written, else the one in the authorized XML sent.
//   Audit service (004's ControllerAudit, Basic authentication): POST /eventos/audits (JSON body,
//   answers 201 {data}), GET /eventos/audits (filters as query fields, answers {data, …}),
//   GET /eventos/audits/{id} (the audit itself); kept in memory.
//   Health-status service (004's HealthCheck): GET /monitor/api/health-status/?url=…&appId=…&code=…
//   answers {Status, LastChecked} with Status "Online" when the monitored host accepts a connection.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace BackOfficeApi
{
    public partial class BackOfficeServer
    {
        private IEnumerable<JObject> Vendas { get { return Colecao("vendas/vendas").Cast<JObject>(); } }

        private static bool Sim(JToken t)
        {
            if (t == null || t.Type == JTokenType.Null) return false;
            if (t.Type == JTokenType.Boolean) return (bool)t;
            string s = t.ToString().Trim();
            return s == "1" || s.Equals("true", StringComparison.OrdinalIgnoreCase);
        }

        private static decimal Numero(JToken t)
        {
            decimal d;
            if (t != null && (t.Type == JTokenType.Integer || t.Type == JTokenType.Float))
                return (decimal)t;
            return t != null && decimal.TryParse((string)t, NumberStyles.Any, CultureInfo.InvariantCulture, out d) ? d : 0;
        }

        private static string Texto(decimal d) { return d.ToString("0.00", CultureInfo.InvariantCulture); }

        private static DateTime DataVenda(JObject v)
        {
            return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds((double)Numero(v["api_data_hora_venda"])).ToLocalTime();
        }

        /// <summary>The access key written, else the one in the authorized XML.</summary>
        private static string ChaveAcesso(JObject v)
        {
            string chave = (string)v["chave_acesso"];
            if (!string.IsNullOrEmpty(chave))
                return chave;
            Match m = Regex.Match((string)v["xml_autorizado"] ?? "", @"<chNFe>(\d{44})</chNFe>|Id=""NFe(\d{44})""");
            return m.Success ? (m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value) : null;
        }

        private static decimal ValorLiquido(JObject item)
        {
            return Numero(item["preco"]) * Numero(item["quantidade"]) - Numero(item["desconto_valor_item"]) + Numero(item["acrescimo_valor_item"]);
        }

        private static IEnumerable<JObject> Lista(JObject v, string nome) { return (v[nome] as JArray ?? new JArray()).OfType<JObject>(); }

        /// <summary>A row of the pre-sale list.</summary>
        private static JObject LinhaPreVenda(JObject v)
        {
            var linha = new JObject();
            foreach (string campo in new[] { "id", "api_guid", "tipo_emissao", "tipo_ambiente", "mensagem_erro", "numero_nfe", "serie", "numero_protocolo",
                "numero_recibo", "digest_value", "codigo_status", "observacao", "usuario_id", "funcionario_id", "usuario_cancelamento_id", "data_hora_cancelamento",
                "data_hora_emissao", "data_hora_autorizacao", "parent_guid", "numero_documento", "numero_caixa", "tipo_preco", "caixa_funcoes_id", "numero_comanda",
                "numero_mesa", "numero_pre_venda" })
                linha[campo] = v[campo]?.DeepClone();
            linha["nfe_id"] = v["id"];
            linha["faturada"] = Sim(v["api_faturar"]) ? "1" : "0";
            linha["documento_cliente"] = v["api_cliente_cpf"];
            linha["cliente_nome"] = v["api_cliente_nome"];
            linha["chave_acesso"] = ChaveAcesso(v);
            linha["cancelada"] = Sim(v["cancelada"]);
            linha["contigencia"] = (string)v["tipo_emissao"] == "9";
            linha["inutilizada"] = Sim(v["inutilizada"]);
            linha["pendente"] = Sim(v["pendente"]);
            linha["valor"] = Texto(Lista(v, "item").Sum(ValorLiquido));
            linha["api_data_hora_venda"] = DataVenda(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            return linha;
        }

        /// <summary>The whole sale as the complete pre-sale reads it.</summary>
        private JObject VendaCompleta(JObject v)
        {
            var d = new JObject();
            foreach (string campo in new[] { "id", "api_guid", "parent_guid", "cliente_id", "tipo_emissao", "numero_nfe", "tipo_ambiente", "serie", "data_hora_emissao",
                "numero_protocolo", "numero_recibo", "mensagem_erro", "codigo_status", "numero_comanda", "numero_mesa", "data_hora_autorizacao", "empresa_id",
                "funcionario_id", "usuario_id", "digest_value", "api_data_hora_venda", "xml_cancelamento", "observacao", "api_cliente_cpf", "percentual_comissao_venda",
                "usuario_cancelamento_id", "data_hora_cancelamento", "caixa_funcoes_id", "numero_documento", "origem_venda", "integracao_delivery", "numero_pre_venda" })
                d[campo] = v[campo]?.DeepClone();
            d["data_hora_venda"] = v["api_data_hora_venda"];
            d["chave_acesso"] = ChaveAcesso(v);
            d["xml"] = v["xml_autorizado"];
            d["cliente_nome"] = v["api_cliente_nome"];
            d["cancelada"] = Sim(v["cancelada"]);
            d["faturada"] = Sim(v["api_faturar"]);
            d["inutilizada"] = Sim(v["inutilizada"]);
            d["contigencia"] = (string)v["tipo_emissao"] == "9" ? "1" : "0";
            var precos = new[] { "PrecoA", "PrecoB", "PrecoC", "PrecoD" };
            int tipo = Array.IndexOf(precos, (string)v["tipo_preco"]);
            d["tipo_preco_id"] = tipo < 0 ? null : (tipo + 1).ToString(CultureInfo.InvariantCulture);

            var produtos = Colecao("produtos/produtos").Cast<JObject>().ToList();
            d["itens"] = new JArray(Lista(v, "item").Select(i =>
            {
                JObject produto = produtos.FirstOrDefault(p => (string)p["id"] == (string)i["produto_id"] || (string)p["produto_id"] == (string)i["produto_id"]);
                decimal quantidade = Numero(i["quantidade"]), liquido = ValorLiquido(i), bruto = Numero(i["preco"]) * quantidade;
                return new JObject
                {
                    ["produto_empresa_grade_id"] = (int)Numero(i["produto_empresa_grade_id"]),
                    ["produto_id"] = (int)Numero(i["produto_id"]),
                    ["preco"] = Texto(Numero(i["preco"])),
                    ["quantidade"] = quantidade.ToString(CultureInfo.InvariantCulture),
                    ["desconto_valor_item"] = Texto(Numero(i["desconto_valor_item"])),
                    ["acrescimo_valor_item"] = Texto(Numero(i["acrescimo_valor_item"])),
                    ["percentual_desconto"] = Texto(bruto == 0 ? 0 : Numero(i["desconto_valor_item"]) * 100 / bruto),
                    ["percentual_acrescimo"] = Texto(bruto == 0 ? 0 : Numero(i["acrescimo_valor_item"]) * 100 / bruto),
                    ["nome"] = produto?["nome"],
                    ["nome_grade"] = produto?["nome"],
                    ["codigo_barras_grade"] = produto?["codigo_barras"],
                    ["valor_liquido"] = Texto(liquido),
                    ["valor_liquido_unitario"] = Texto(quantidade == 0 ? 0 : liquido / quantidade),
                    ["valor_liquido_total"] = Texto(liquido),
                    ["quantidade_troca"] = "0",
                    ["atendente_item"] = i["atendente_item"]?.ToString(),
                    ["tipo_promocao"] = i["tipo_promocao"],
                    ["promocao_aplicada"] = i["promocao_aplicada"],
                    ["valor_desconto_promocao"] = i["valor_desconto_promocao"],
                    ["cobrar_taxa_servico"] = Sim(i["cobrar_taxa_servico"]) ? "1" : "0",
                };
            }));
            d["pagamentos"] = new JArray(Lista(v, "pagamento").Select(p => new JObject
            {
                ["valor_parcela"] = Texto(Numero(p["valor_parcela"])),
                ["forma_pagamento_id"] = (long)Numero(p["forma_pagamento_id"]),
                ["forma_pagamento_nome"] = p["api_nome_pagamento"],
                ["vencimento"] = p["vencimento"],
                ["cartao_credito_id"] = (int)Numero(p["cartao_id"]),
                ["pos_habilitar"] = Sim(p["pos_habilitar"]),
                ["tp_integra"] = p["tp_integra"],
                ["cancelado"] = false,
                ["cnpj_instituicao_financeira"] = p["cnpj_instituicao_financeira"],
                ["codigo_autorizacao"] = p["codigo_autorizacao"],
            }));
            return d;
        }

        private static bool Igual(JToken valor, string filtro)
        {
            return string.IsNullOrEmpty(filtro) || filtro == "0" || string.Equals(valor?.ToString(), filtro, StringComparison.OrdinalIgnoreCase);
        }

        private static string Q(Pedido p, string nome)
        {
            string v;
            return p.Query.TryGetValue(nome, out v) ? v : null;
        }

        private IEnumerable<JObject> FiltrarPreVendas(Pedido p)
        {
            IEnumerable<JObject> vendas = Vendas;
            vendas = vendas.Where(v => Igual(v["numero_nfe"], Q(p, "numero_nfce")) && Igual(v["serie"], Q(p, "serie"))
                && Igual(v["numero_documento"], Q(p, "numero_documento")) && Igual(v["numero_pre_venda"], Q(p, "numero_pre_venda"))
                && Igual(v["caixa_funcoes_id"], Q(p, "caixa_funcoes_id")));
            if (Q(p, "faturada") != null) vendas = vendas.Where(v => Sim(v["api_faturar"]) == Sim(Q(p, "faturada")));
            if (Q(p, "cancelada") != null) vendas = vendas.Where(v => Sim(v["cancelada"]) == Sim(Q(p, "cancelada")));
            if (!string.IsNullOrEmpty(Q(p, "data_inicial"))) vendas = vendas.Where(v => DataVenda(v).ToString("yyyy-MM-dd").CompareTo(Q(p, "data_inicial")) >= 0);
            if (!string.IsNullOrEmpty(Q(p, "data_final"))) vendas = vendas.Where(v => DataVenda(v).ToString("yyyy-MM-dd").CompareTo(Q(p, "data_final")) <= 0);
            if (Q(p, "pendente") == "true") vendas = vendas.Where(v => Sim(v["pendente"]));
            if (Q(p, "pre_venda_pdv") == "true") vendas = vendas.Where(v => Numero(v["numero_pre_venda"]) > 0);
            if (Q(p, "inutilizada") == "false") vendas = vendas.Where(v => !Sim(v["inutilizada"]));
            return vendas;
        }

        private static JObject Um(JObject data, string mensagem)
        {
            var o = Envelope(1, mensagem, null, data);
            o["date_sync"] = Agora();
            return o;
        }

        private Resposta Auditoria(Pedido p, Func<Resposta> tratar)
        {
            // Basic authentication: "client:secret", both given.
            string auth = p.Cabecalhos["Authorization"] ?? "";
            string credencial = "";
            try { credencial = auth.StartsWith("Basic ") ? Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6).Trim())) : ""; }
            catch (FormatException) { }
            string[] partes = credencial.Split(new[] { ':' }, 2);
            if (partes.Length < 2 || partes[0] == "" || partes[1] == "")
                return new Resposta(401, new JObject { ["message"] = "Unauthorized" });
            return tratar();
        }

        private JArray Auditorias
        {
            get
            {
                var s = Secao("auditorias");
                if (!(s["itens"] is JArray itens))
                    s["itens"] = itens = new JArray();
                return itens;
            }
        }

        private static string Dia(JToken data)
        {
            DateTime d;
            string s = (string)data ?? "";
            if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out d))
                return d.ToString("yyyy-MM-dd");
            return s.Length >= 10 ? s.Substring(0, 10) : s;
        }

        partial void RegistrarRotasApiManager()
        {
            Rota("GET", @"^/softauth/api/vendas/vendas/pre-venda(/page/(?<n>\d+))?$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                long pagina = p.Match.Groups["n"].Success ? long.Parse(p.Match.Groups["n"].Value) : 1;
                return new Resposta(200, Pagina(FiltrarPreVendas(p).Select(LinhaPreVenda).ToList(), pagina));
            });

            Rota("GET", @"^/softauth/api/vendas/vendas/completa/(?<id>\d+)$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                JObject venda = Vendas.FirstOrDefault(v => (string)v["id"] == p.Match.Groups["id"].Value);
                if (venda == null)
                    return new Resposta(200, Envelope(2, "Pré-venda não encontrada"));
                bool bloquear = !"false".Equals(Q(p, "bloquear"), StringComparison.OrdinalIgnoreCase);
                if (bloquear && Sim(venda["bloqueada"]))
                    return new Resposta(200, Envelope(2, "Pré-venda bloqueada em outro dispositivo", "Esta pré-venda já está aberta em outro dispositivo"));
                if (bloquear)
                    venda["bloqueada"] = true;
                return new Resposta(200, Um(VendaCompleta(venda), "Sucesso"));
            });

            Rota("POST", @"^/softauth/api/vendas/desbloquear/(?<guid>[^/]+)$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                JObject venda = Vendas.FirstOrDefault(v => (string)v["api_guid"] == p.Match.Groups["guid"].Value);
                if (venda == null)
                    return new Resposta(200, Envelope(2, "Pré-venda não encontrada"));
                venda["bloqueada"] = false;
                return new Resposta(200, Envelope(1, "Pré-venda desbloqueada", null, new JObject { ["erros"] = new JArray() }));
            });

            Rota("GET", @"^/softauth/api/vendas/filtrar-nota$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                string modelo = Q(p, "modelo");
                JObject venda = Vendas.FirstOrDefault(v => Igual(v["id"], Q(p, "id")) && Igual(v["numero_nfe"], Q(p, "numero_nfe")) && Igual(v["serie"], Q(p, "serie"))
                    && (string.IsNullOrEmpty(modelo) || modelo == "65")
                    && (v["tipo_ambiente"] == null || v["tipo_ambiente"].Type == JTokenType.Null || Igual(v["tipo_ambiente"], Q(p, "ambiente")))
                    && (string.IsNullOrEmpty(Q(p, "data_venda")) || DataVenda(v).ToString("yyyy-MM-dd") == Q(p, "data_venda")));
                if (venda == null)
                    return new Resposta(200, Envelope(2, "Venda não encontrada"));
                return new Resposta(200, Um(VendaCompleta(venda), "Sucesso"));
            });

            Rota("GET", @"^/softauth/api/vendas/vendas/consulta/(?<guid>[^/]+)$", p =>
            {
                if (!TokenValido(p)) return SemToken();
                JObject venda = Vendas.FirstOrDefault(v => (string)v["api_guid"] == p.Match.Groups["guid"].Value);
                if (venda == null)
                    return new Resposta(200, Envelope(2, "Venda não encontrada"));
                string chave = ChaveAcesso(venda);
                var o = Um(new JObject
                {
                    ["id"] = venda["id"],
                    ["api_guid"] = venda["api_guid"],
                    ["nota"] = !string.IsNullOrEmpty(chave),
                    ["chave_acesso"] = chave,
                    ["numero_nfe"] = venda["numero_nfe"],
                    ["serie"] = venda["serie"],
                }, "Sucesso");
                o["meta"] = new JObject { ["page"] = new JObject { ["current"] = 1, ["prev"] = null, ["next"] = null, ["count"] = 1 } };
                return new Resposta(200, o);
            });

            // Audit service.
            Rota("POST", @"^/eventos/audits$", p => Auditoria(p, () =>
            {
                JObject audit;
                try { audit = JObject.Parse(p.Corpo); }
                catch (Exception) { return new Resposta(400, new JObject { ["message"] = "Invalid JSON body" }); }
                var erros = new JArray();
                foreach (string campo in new[] { "company_identification", "operation_date", "origin_launch" })
                    if (string.IsNullOrEmpty((string)audit[campo]))
                        erros.Add("The field " + campo + " is required.");
                if (erros.Count > 0)
                    return new Resposta(400, new JObject { ["errors"] = erros });
                audit["id"] = Guid.NewGuid().ToString();
                audit["created_at"] = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture);
                Auditorias.Add(audit);
                return new Resposta(201, new JObject { ["data"] = audit.DeepClone() });
            }));
            Rota("GET", @"^/eventos/audits$", p => Auditoria(p, () =>
            {
                if (string.IsNullOrEmpty(Q(p, "company_identification")))
                    return new Resposta(400, new JObject { ["errors"] = new JArray("The field company_identification is required.") });
                IEnumerable<JObject> itens = Auditorias.Cast<JObject>();
                foreach (var par in new[] { "company_identification", "source_application", "target_application", "screen", "shift", "origin_launch_id", "user_id", "user_authorization_id" })
                    if (!string.IsNullOrEmpty(Q(p, par)))
                        itens = itens.Where(a => (string)a[par] == Q(p, par)).ToList();
                if (!string.IsNullOrEmpty(Q(p, "origin_launch")))
                    itens = itens.Where(a => Q(p, "origin_launch").Split(',').Contains((string)a["origin_launch"])).ToList();
                string campoData = Q(p, "date_filter_type") == "CREATED_AT" ? "created_at" : "operation_date";
                if (!string.IsNullOrEmpty(Q(p, "date_start")))
                    itens = itens.Where(a => Dia(a[campoData]).CompareTo(Q(p, "date_start")) >= 0).ToList();
                if (!string.IsNullOrEmpty(Q(p, "date_end")))
                    itens = itens.Where(a => Dia(a[campoData]).CompareTo(Q(p, "date_end")) <= 0).ToList();
                var lista = itens.ToList();
                int pagina = Inteiro(p.Query, "pageNumber", 1), tamanho = Inteiro(p.Query, "pageSize", Math.Max(1, lista.Count));
                return new Resposta(200, new JObject
                {
                    ["data"] = new JArray(lista.Skip((pagina - 1) * tamanho).Take(tamanho).Select(a => a.DeepClone())),
                    ["pageNumber"] = pagina,
                    ["pageSize"] = tamanho,
                    ["totalRecords"] = lista.Count,
                });
            }));
            Rota("GET", @"^/eventos/audits/(?<id>[^/]+)$", p => Auditoria(p, () =>
            {
                JObject audit = Auditorias.Cast<JObject>().FirstOrDefault(a => (string)a["id"] == p.Match.Groups["id"].Value);
                return audit == null ? new Resposta(404, new JObject { ["message"] = "Audit not found" }) : new Resposta(200, audit.DeepClone());
            }));

            // Health-status service: the monitored host is Online when it accepts a connection.
            Rota("GET", @"^/monitor/api/health-status$", p =>
            {
                Uri alvo;
                if (!Uri.TryCreate(Q(p, "url") ?? "", UriKind.Absolute, out alvo))
                    return new Resposta(400, new JObject { ["message"] = "url inválida" });
                bool online = false;
                using (var cliente = new TcpClient())
                {
                    try { online = cliente.ConnectAsync(alvo.Host, alvo.Port).Wait(2000) && cliente.Connected; }
                    catch (Exception) { }
                }
                return new Resposta(200, new JObject
                {
                    ["Status"] = online ? "Online" : "Offline",
                    ["LastChecked"] = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture),
                });
            });
        }
    }
}

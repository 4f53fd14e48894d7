/*
 * Converts a cloud pre-sale order record (PedidoPreVendaCompletaData) into a local Pedido: header,
 * fiscal NFC-e data, discounts, customer, items and payments. DoConversion sets the scalar fields
 * first, then calls PopularCliente, PopularItens and PopularPagamentos in that order.
 * PopularPagamentos reads DataVenda and ID, so those must already be set when it runs. Several
 * helpers query the local database during conversion to resolve vendor names, products, cards and
 * payment methods. The input record is changed along the way: its id may be overwritten, and
 * payments named "OUTROS" are rewritten in place.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using System.Collections.Generic;
using System;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using System.Linq;
using System.Text;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Util;
using Mireria.Configuracao;

namespace CalraRio.ApiManager.Conversion
{
    public class PedidoPreVendaCompletaToPedido
    {
        /// <summary>
        /// Returns a new Pedido built from the source record; a nonzero id replaces the record's
        /// own id before anything reads it.
        /// </summary>
        public static Pedido DoConversion(PedidoPreVendaCompletaData modeloBriveVo, int id = 0)
        {
            Pedido modeloDataManager = new Pedido();

            // The override is written back into the input object, so GetMensagemPedido later
            // builds its "PV:" tag from the overridden id as well.
            if (id != 0)
                modeloBriveVo.id = id.ToString();

            modeloDataManager.ID = modeloBriveVo.id.ToIntSafe();
            modeloDataManager.Chave = modeloBriveVo.api_guid;
            modeloDataManager.ClienteID = modeloBriveVo.cliente_id.ToIntSafe();
            modeloDataManager.VendedorID = modeloBriveVo.funcionario_id.ToShortSafe(0);
            if (!String.IsNullOrEmpty(modeloBriveVo.numero_nfe))
            {
                modeloDataManager.NumeroCupomFiscal = modeloBriveVo.numero_nfe;
            }
            // DataVenda goes through a day-only "dd-MM-yyyy" string and is parsed back, so only
            // the calendar day of the Unix timestamp is kept. HoraVenda keeps the full date and
            // time from the same timestamp.
            modeloDataManager.DataVenda = modeloBriveVo.data_hora_venda.ToDoubleSafe().UnixTimeStampToDateTime().ToString("dd-MM-yyyy").ToDateTimeSafe();
            modeloDataManager.HoraVenda = modeloBriveVo.data_hora_venda.ToDoubleSafe().UnixTimeStampToDateTime();
            modeloDataManager.LojaOrigem = modeloBriveVo.empresa_id;
            modeloDataManager.Mensagem = GetMensagemPedido(modeloBriveVo);
            modeloDataManager.cancelado = modeloBriveVo.cancelada;
            // Cancellation user and time are filled only for cancelled orders. The user is
            // resolved by cloud user ID, not by the local vendor ID.
            if (modeloDataManager.cancelado)
            {
                modeloDataManager.CancelamentoUsuario = GetUsuarioNomeByMireriaId(modeloBriveVo.usuario_cancelamento_id);
                modeloDataManager.CancelamentoDataHora = modeloBriveVo.data_hora_cancelamento.ToDateTimeSafe();
            }
            // The same usuario_id feeds both the cashier code and the launching-user field.
            modeloDataManager.UsuarioCaixaCod = modeloBriveVo.usuario_id.ToIntSafe();
            modeloDataManager.BriveVoLancamentoUsuarioID = modeloBriveVo.usuario_id.ToIntSafe();
            modeloDataManager.NFCe_Chave = modeloBriveVo.chave_acesso;
            modeloDataManager.ChaveSMobile = modeloBriveVo.parent_guid;

            // Falls back to numero_documento only when numero_nfe is null; an empty numero_nfe is
            // still used and passed to ToIntSafe.
            modeloDataManager.NFCe_NRO = (modeloBriveVo.numero_nfe == null ? modeloBriveVo.numero_documento : modeloBriveVo.numero_nfe).ToIntSafe();

            modeloDataManager.NFCe_Serie = modeloBriveVo.serie;
            modeloDataManager.NFCe_ProtocoloInterno = modeloBriveVo.numero_protocolo;
            modeloDataManager.NFCe_DigestValue = modeloBriveVo.digest_value;
            modeloDataManager.NFCe_Recibo = modeloBriveVo.numero_recibo;
            modeloDataManager.NFCe_TipoEmissao = modeloBriveVo.tipo_emissao.ToIntSafe();
            modeloDataManager.NFCe_tpAmb = modeloBriveVo.tipo_ambiente;
            modeloDataManager.NFCe_MsgErro = modeloBriveVo.mensagem_erro;
            modeloDataManager.NFCe_cStat = modeloBriveVo.codigo_status;
            modeloDataManager.NFCe_XML = modeloBriveVo.xml;
            modeloDataManager.NumeroChamada = modeloBriveVo.numero_comanda;
            modeloDataManager.Mesa = modeloBriveVo.numero_mesa.ToIntSafe();
            modeloDataManager.NFCe_Xml_Cancelamento = modeloBriveVo.xml_cancelamento;
            modeloDataManager.NFCe_Documento = modeloBriveVo.api_cliente_cpf;

            // IntegracaoCaixaId keeps its default when the nullable caixa_funcoes_id has no value.
            if (modeloBriveVo.caixa_funcoes_id != null)
                modeloDataManager.IntegracaoCaixaId = (int)modeloBriveVo.caixa_funcoes_id.Value;

            // NFCe_Data is set only when an authorization time exists. It is formatted as an
            // ISO-style timestamp with a UTC offset, for example 2020-01-31T14:05:00-03:00.
            if (!string.IsNullOrEmpty(modeloBriveVo.data_hora_autorizacao))
                modeloDataManager.NFCe_Data = modeloBriveVo.data_hora_autorizacao.ToDateTimeSafe().ToString("yyyy-MM-ddTHH:mm:sszzz");

            // For offline contingency emission, a missing status code becomes "999" with an empty
            // date. An inutilizada record becomes "102" with the emission date. The second check
            // runs after the first, so when both apply, "102" wins.
            if (modeloDataManager.NFCe_TipoEmissao == (int)NFCeTipoEmissaoIntegracao.Contingencia_Offline)
            {
                if (String.IsNullOrEmpty(modeloBriveVo.codigo_status))
                {
                    modeloDataManager.NFCe_cStat = "999";
                    modeloDataManager.NFCe_Data = String.Empty;
                }

                if (modeloBriveVo.inutilizada)
                {
                    modeloDataManager.NFCe_cStat = "102";
                    modeloDataManager.NFCe_Data = modeloBriveVo.data_hora_emissao;
                }
            }

            // When items are null or empty, DescontoValor, DescontoPercentual and Acrescimo keep
            // their defaults. Otherwise, the per-item discount values are summed, and the
            // percentage is taken from the first item only.
            if (modeloBriveVo.itens != null)
            {
                if (modeloBriveVo.itens.Count > 0)
                {
                    modeloBriveVo.itens.ForEach(e =>
                    {
                        modeloDataManager.DescontoValor += e.desconto_valor_item.ToDecimalSafe();
                    });

                    modeloDataManager.DescontoPercentual = modeloBriveVo.itens.First().percentual_desconto.ToDecimalSafe();

                    // Per-item surcharges are added to Acrescimo only when SAT is disabled.
                    if (!MireriaConfig.SAT_Ativado)
                        modeloBriveVo.itens.ForEach(e =>
                        {
                            modeloDataManager.Acrescimo += e.acrescimo_valor_item.ToDecimalSafe();
                        });
                }
            }

            modeloDataManager.TipoPrecoVenda = modeloBriveVo.tipo_preco;
            // Unlike the Safe helpers used elsewhere, Convert.ToInt32 throws on non-numeric text.
            // Only null or empty text maps to 0.
            modeloDataManager.PreVendaNumero = String.IsNullOrEmpty(modeloBriveVo.numero_pre_venda) ? 0 : Convert.ToInt32(modeloBriveVo.numero_pre_venda);
            modeloDataManager.Lacrar = true;

            // PopularCliente may replace the ClienteID set from cliente_id with the converted
            // customer's ID.
            PopularCliente(ref modeloDataManager, modeloBriveVo);
            PopularItens(ref modeloDataManager, modeloBriveVo);
            PopularPagamentos(ref modeloDataManager, modeloBriveVo);

            return modeloDataManager;
        }

        /// <summary>
        /// Runs only when the record has an embedded customer, which is converted through
        /// ClientesClientesDataToCliente. The resulting ID takes precedence over cliente_id.
        /// </summary>
        private static void PopularCliente(ref Pedido modeloDataManager, PedidoPreVendaCompletaData modeloBriveVo)
        {
            if (modeloBriveVo.cliente != null)
            {
                Cliente c = ClientesClientesDataToCliente.DoConversion(modeloBriveVo.cliente);

                modeloDataManager.Cliente = c;
                modeloDataManager.ClienteID = c.ID;
            }
        }

        /// <summary>
        /// Builds the order message with the tag "PV: " plus the id left-padded to 10 zeros; for
        /// example, id "123" gives "PV: 0000000123". An empty id yields an empty message.
        /// </summary>
        private static string GetMensagemPedido(PedidoPreVendaCompletaData pedido)
        {
            if (string.IsNullOrEmpty(pedido.id))
                return String.Empty;

            string mensagem = "PV: " + pedido.id.PadLeft(10, '0');

            if (!string.IsNullOrEmpty(pedido.observacao))
            {
                // If the observation already contains the tag, it is returned unchanged, so
                // converting the same order again does not stack tags.
                if (pedido.observacao.Contains(mensagem))
                    return pedido.observacao;
            }

            StringBuilder msg = new StringBuilder();

            // AppendLine adds a newline after each part, so the result is the tag line, then the
            // observation, and it ends with a newline even when the observation is null.
            msg.AppendLine(mensagem);
            msg.AppendLine(pedido.observacao);

            return msg.ToString();
        }


        /// <summary>
        /// Item IDs run from 1 in source order. Each item triggers a local product lookup and,
        /// through GetUsuarioNome, a vendor lookup.
        /// </summary>
        private static void PopularItens(ref Pedido modeloDataManager, PedidoPreVendaCompletaData modeloBriveVo)
        {
            List<PedidoItem> itens = new List<PedidoItem>();
            int indice = 1;

            foreach (var item in modeloBriveVo.itens)
            {
                Mercadoria mercadoria = ControleFactory<Mercadoria>.GetLocal().BuscarById(item.produto_id);

                PedidoItem pedidoItem = new PedidoItem();
                pedidoItem.ID = indice;
                // Preco is the larger of the list price and the net unit value. For example, preco
                // 10 with net 12 gives 12, and preco 10 with net 8 gives 10.
                pedidoItem.Preco = item.preco.ToDecimalSafe() < item.valor_liquido_unitario.ToDecimalSafe() ? item.valor_liquido_unitario.ToDecimalSafe() : item.preco.ToDecimalSafe();
                // The discount percentage is scaled to a fraction (15 becomes 0.15), while the
                // surcharge percentage is stored as given.
                pedidoItem.DescontoPercentual = item.percentual_desconto.ToDecimalSafe() / 100;
                pedidoItem.AcrescimoPercentual = item.percentual_acrescimo.ToDecimalSafe();
                pedidoItem.PrecoBruto = item.preco.ToDecimalSafe();
                pedidoItem.MercadoriaID = item.produto_id;
                pedidoItem.DescricaoItem = item.nome;
                pedidoItem.QuantidadeDevolvida = item.quantidade_troca.ToDecimalSafe();
                pedidoItem.CodigoBarras = item.codigo_barras_grade;
                pedidoItem.AtendenteItemID = item.atendente_item.ToIntSafe();
                pedidoItem.AtendenteItemNome = GetUsuarioNome(item.atendente_item.ToIntSafe());
                pedidoItem.TemPromocao = item.promocao_aplicada.ToBooleanSafe();
                // Built from the item's own data. If the local lookup found a product, that loaded
                // object replaces this one below, with these identifying fields copied onto it.
                pedidoItem.Mercadoria = new Mercadoria()
                {
                    ID = item.produto_id,
                    Descricao = item.nome_grade,
                    BriveVo_id = item.produto_empresa_grade_id,
                    Codigo = item.produto_id.ToString(),
                    CodigoBarra = item.codigo_barras_grade,
                };
                pedidoItem.Quantidade = item.quantidade.ToDecimalSafe();
                // A fresh GUID is generated on each conversion, so converting the same order twice
                // gives different item keys.
                pedidoItem.ChaveSMobileItem = Guid.NewGuid().ToString();
                pedidoItem.TipoPromocao = GetTipoPromocao(item.tipo_promocao);
                pedidoItem.DescontoPromocaoValor = item.valor_desconto_promocao.ToDecimalSafeV2();
                pedidoItem.CobrarTaxaServico = item.cobrar_taxa_servico.ToBooleanSafe();

                if (mercadoria != null)
                {
                    mercadoria.ID = pedidoItem.Mercadoria.ID;
                    mercadoria.Descricao = pedidoItem.Mercadoria.Descricao;
                    mercadoria.BriveVo_id = pedidoItem.Mercadoria.BriveVo_id;
                    mercadoria.Codigo = pedidoItem.Mercadoria.Codigo;
                    mercadoria.CodigoBarra = pedidoItem.Mercadoria.CodigoBarra;
                    pedidoItem.Mercadoria = mercadoria;
                }

                // Evaluated after AtendenteItemNome is set, because the table/comanda case below
                // builds its text from that name.
                pedidoItem.NFCe_infAdprod = GetObservacaoAtentendeItem(modeloBriveVo, pedidoItem);
                itens.Add(pedidoItem);
                indice++;
            }

            modeloDataManager.Itens = new List<PedidoItem>();
            modeloDataManager.Itens.AddRange(itens);
        }

        /// <summary>
        /// Maps promotion type codes to display labels. For example, "APARTIRDE" becomes "A PARTIR
        /// DE", and "PERCENTUAL" becomes "VALIDADE". Empty or unrecognized codes give an empty
        /// string.
        /// </summary>
        private static string GetTipoPromocao(string tipoPromocao)
        {
            if (string.IsNullOrEmpty(tipoPromocao))
                return String.Empty;

            if (tipoPromocao == "MAISPORMENOS")
                return "LEVE MAIS PAGUE MENOS";

            if (tipoPromocao == "PERCENTUAL")
                return "VALIDADE";

            if (tipoPromocao == "APARTIRDE")
                return "A PARTIR DE";

            if (tipoPromocao == "MULTIPLOSDE")
                return "MULTIPLOS DE";

            return String.Empty;
        }

        /// <summary>
        /// Looks up by local vendor ID, while GetUsuarioNomeByMireriaId matches on the cloud user
        /// ID. Zero returns empty without a query.
        /// </summary>
        private static string GetUsuarioNome(int idVendedor)
        {
            if (idVendedor == 0)
                return string.Empty;

            int id = idVendedor;
            ControleVendedor controleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            // If several vendors match, only the first one's name is returned; no match gives an
            // empty string.
            var vendedores = controleVendedor.BuscarByWhere(String.Format("ID = {0}", id));

            if (vendedores != null)
                if (vendedores.Count > 0)
                    return vendedores.FirstOrDefault().Nome;

            return string.Empty;
        }

        /// <summary>
        /// Rebuilds Pedido.Pagamentos from the source payments. Every entry carries PedidoID from
        /// the already-set order ID.
        /// </summary>
        private static void PopularPagamentos(ref Pedido modeloDataManager, PedidoPreVendaCompletaData modeloBriveVo)
        {
            List<Pagamento> pagamentos = new List<Pagamento>();
            int indice = 0;
            // Payments are grouped by method id before any rewrite, so each payment is emitted
            // once. NumeroParcelas numbers the installments within each group starting at 1,
            // while ID runs across all payments.
            foreach (var grp in modeloBriveVo.pagamentos.GroupBy(pag => pag.forma_pagamento_id))
            {

                // Cancelled payments are dropped per group before renumbering. For example, three
                // payments with one cancelled give installments 1 and 2, and a fully cancelled
                // group emits nothing.
                List<PedidoPreVendaCompletaDataPagamento> pagsEquals = grp.Where(e => !e.cancelado).ToList();
                int qtdParcela = 0;
                foreach (var p in TratarFormasPagamento(pagsEquals))
                {
                    indice++;
                    qtdParcela++;
                    // Prazo is the whole-day difference between the due date and DataVenda: a sale
                    // on the 1st due on the 31st gives 30, and an earlier due date gives a
                    // negative value. ObterNomeCartao runs three times per payment, and each call
                    // is a separate card lookup.
                    pagamentos.Add(new Pagamento()
                    {
                        Descricao = p.forma_pagamento_nome,
                        ValorPago = p.valor_parcela.ToDecimalSafe(),
                        IDFormaPagamento = (int)p.forma_pagamento_id,
                        Vencimento = p.vencimento.ToDateTimeSafe(),
                        Prazo = (p.vencimento.ToDateTimeSafe() - modeloDataManager.DataVenda).Days,
                        NomeCartao = ObterNomeCartao(p.cartao_credito_id),
                        PosHabilitar = ObterPosHabilitar(p.pos_habilitar, ObterNomeCartao(p.cartao_credito_id)),
                        TpIntegra = ObterTpIntegra(p.tp_integra, ObterNomeCartao(p.cartao_credito_id)),
                        cnpj_instituicao_financeira = p.cnpj_instituicao_financeira,
                        codigo_autorizacao = p.codigo_autorizacao,
                        ChaveSMobile = p.guid,
                        ID = indice,
                        PedidoID = modeloDataManager.ID,
                        NumeroParcelas = qtdParcela
                    });
                }
            }

            modeloDataManager.Pagamentos = new List<Pagamento>();
            modeloDataManager.Pagamentos.AddRange(pagamentos);
        }

        /// <summary>
        /// Loads all local payment methods once per call and picks the one named "DUPLICATA".
        /// Payments named "OUTROS" take its ID and name; the objects are changed in place and the
        /// same list is returned. When no such method exists, the payments pass through unchanged.
        /// </summary>
        private static List<PedidoPreVendaCompletaDataPagamento> TratarFormasPagamento(List<PedidoPreVendaCompletaDataPagamento> pagamentos)
        {
            var brivevo = ControleFactory<BriveVoFormaPagamento>.GetLocal().BuscarTodos().FirstOrDefault(e => e.Nome == "DUPLICATA");
            foreach (var item in pagamentos)
            {
                switch (item.forma_pagamento_nome)
                {
                    case "OUTROS":

                        if (brivevo != null)
                        {
                            item.forma_pagamento_id = brivevo.ID;
                            item.forma_pagamento_nome = brivevo.Nome;
                        }

                        break;
                }
            }

            return pagamentos;
        }

        /// <summary>
        /// Returns the brand of the local card with this ID, or an empty string when none is found.
        /// </summary>
        private static string ObterNomeCartao(int id)
        {
            var cartao = ControleFactory<Cartao>.GetLocal().BuscarById(id);

            if (cartao != null)
            {
                return cartao.Bandeira;
            }

            return string.Empty;
        }

        /// <summary>
        /// An empty tpIntegra gives 0. When a value is present but no card name was resolved, the
        /// result is 1. Otherwise the value is parsed with Int32.Parse, which throws on non-numeric
        /// text; for example, "2" with a known card gives 2.
        /// </summary>
        private static int ObterTpIntegra(string tpIntegra, string nomeCartao)
        {
            if (String.IsNullOrEmpty(tpIntegra))
            {
                return 0;
            }

            if (String.IsNullOrEmpty(nomeCartao))
            {
                return 1;
            }

            return Int32.Parse(tpIntegra);
        }

        /// <summary>
        /// The POS flag passes through only when a card name was resolved; without a card, it is
        /// false.
        /// </summary>
        private static bool ObterPosHabilitar(bool habilitar, string nomeCartao)
        {
            if (String.IsNullOrEmpty(nomeCartao))
            {
                return false;
            }

            return habilitar;
        }

        /// <summary>
        /// Matches on the cloud user ID column. An empty input returns an empty string without a
        /// query, and a non-numeric input goes through ToIntSafe before the lookup.
        /// </summary>
        private static string GetUsuarioNomeByMireriaId(string idUsuario)
        {
            if (string.IsNullOrEmpty(idUsuario))
                return string.Empty;

            int id = idUsuario.ToIntSafe();
            ControleVendedor controleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var vendedores = controleVendedor.BuscarByWhere(String.Format("BriveVoUsuarioID = {0}", id));

            if (vendedores != null)
                if (vendedores.Count > 0)
                    return vendedores.FirstOrDefault().Nome;

            return string.Empty;
        }

        /// <summary>
        /// Chooses the item's additional-info text from the order context. Delivery-channel orders
        /// keep the item's existing text. Table or comanda orders with a known attendant get an
        /// attendant line instead.
        /// </summary>
        private static string GetObservacaoAtentendeItem(PedidoPreVendaCompletaData pedido, PedidoItem item)
        {
            string observacao = !String.IsNullOrEmpty(item.NFCe_infAdprod) ? "OBS: " + item.NFCe_infAdprod : null;
            string nome = pedido.origem_venda ?? String.Empty;

            // The origin is lowercased before matching, so a value such as "IFOOD Delivery"
            // matches the first check.
            if (nome.ToLower().Contains("delivery"))
            {
                return item.NFCe_infAdprod;
            }

            if (nome.ToLower().Contains("aiqfome"))
            {
                return item.NFCe_infAdprod;
            }

            if (nome.ToLower().Contains("quaderix"))
            {
                return item.NFCe_infAdprod;
            }

            if (nome.ToLower().Contains("nortenex"))
            {
                return item.NFCe_infAdprod;
            }

            if (nome.ToLower().Contains("pedeai"))
            {
                return item.NFCe_infAdprod;
            }

            if (nome.ToLower().Contains("ifood"))
                return item.NFCe_infAdprod;

            // A comanda or table number above zero, combined with a non-empty attendant name,
            // gives text like "Atendente: " followed by the name. Without a name, the code falls
            // through to the item's own text.
            if (pedido.numero_comanda.ToIntSafe() > 0 || pedido.numero_mesa.ToIntSafe() > 0)
            {
                if (!String.IsNullOrEmpty(item.AtendenteItemNome)) {
                    observacao = "Atendente: " + item.AtendenteItemNome;
                    return observacao;
                }
                
            }

            return item.NFCe_infAdprod;
        }
    }
}

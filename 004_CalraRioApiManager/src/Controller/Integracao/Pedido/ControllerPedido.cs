using System;
using System.Collections.Generic;
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Util;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion;

namespace CalraRio.ApiManager.Controller.Integracao.Pedido
{
    /// <summary>
    /// Sales through the V1 client: sends sales and exchanges, reads pre-sales and orders back as
    /// local Pedido records, unlocks a pre-sale and reads an invoice's access key.
    /// </summary>
    public class ControllerPedido : ControllerBase
    {
        /// <summary>
        /// A refused sale keeps the server's message in pedido.CacheErro.
        /// </summary>
        public static bool EnviarPedido(Mireria.DataManager.Modelo.Pedido pedido, List<ContasReceber> contasReceber, List<Cartao> cartoes, Mireria.DataManager.Modelo.Empresa empresa,
            List<BriveVoFormaPagamento> formasPagamentoWeb, Mireria.DataManager.Modelo.Pedido pedidoTroca = null, List<PedidoItemComposicao> listaComposicao = null)
        {
            var venda = PedidoToPedidoVendasInsert.DoConversion(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, listaComposicao);
            var resultado = new ControllerPedidoVendaInsert(GetConfig()).Add(venda);
            if (!resultado.Valido)
                pedido.CacheErro = resultado.message;
            return resultado.Valido;
        }

        /// <summary>
        /// Sends the new sale, then the exchange (pedidoTroca, the returned order whose ChaveTroca
        /// names the new sale).
        /// </summary>
        public static bool EnviarPedidoTroca(Mireria.DataManager.Modelo.Pedido pedido, List<ContasReceber> contasReceber, List<Cartao> cartoes, Mireria.DataManager.Modelo.Empresa empresa,
            List<BriveVoFormaPagamento> formasPagamentoWeb, Mireria.DataManager.Modelo.Pedido pedidoTroca, List<PedidoItemComposicao> listaComposicao = null)
        {
            if (!EnviarPedido(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, pedidoTroca, listaComposicao))
                return false;

            string mensagem = "";
            if (EnviarTroca(ref pedidoTroca, ref mensagem))
                return true;
            pedido.CacheErro = mensagem;
            return false;
        }

        public static bool EnviarTroca(ref Mireria.DataManager.Modelo.Pedido pedido, ref string mensagem)
        {
            var troca = PedidoToPedidoTroca.DoConversion(pedido);
            var resultado = new ControllerPedidoTroca(GetConfig()).Add(troca);
            mensagem = resultado.message;
            return resultado.Valido;
        }

        public static List<Mireria.DataManager.Modelo.Pedido> GetListaPedidos(int numero_nfce, int serie, DateTime data_inicial, DateTime data_final, bool? faturada, bool? cancelada,
            int numero_documento, int caixa_funcoes_id = 0, int numero_pre_venda = 0, bool pendente = false, bool pre_venda_pdv = false, bool inutilizada = true)
        {
            var lista = new List<Mireria.DataManager.Modelo.Pedido>();
            var preVendas = new ControllerPedidoPreVenda(GetConfig()).Get(numero_nfce, serie, data_inicial, data_final, faturada, cancelada, numero_documento, caixa_funcoes_id, numero_pre_venda, pendente, pre_venda_pdv, inutilizada);
            preVendas.data.ForEach(e => lista.Add(PedidoPreVendaToPedido.DoConversion(e)));
            return lista;
        }

        public static bool DesbloquearPrevenda(string guid)
        {
            return new ControllerPedidoPreVendaDesbloquear(GetConfig()).Desbloquear(guid).Valido;
        }

        /// <summary>
        /// Null when the pre-sale is not found or refused; mensagem then holds the server's message.
        /// </summary>
        public static Mireria.DataManager.Modelo.Pedido GetPreVenda(int id, ref string mensagem)
        {
            return Converter(new ControllerPedidoPreVendaCompleta(GetConfig()).GetPreVenda(id), ref mensagem, id);
        }

        public static Mireria.DataManager.Modelo.Pedido GetPedido(int id, ref string mensagem)
        {
            return Converter(new ControllerPedidoPreVendaCompleta(GetConfig()).Get(id), ref mensagem, id);
        }

        public static Mireria.DataManager.Modelo.Pedido GetPedido(string numero_nfe, string serie, string modelo, string ambiente)
        {
            string mensagem = "";
            return Converter(new ControllerPedidoPreVendaCompleta(GetConfig()).Get(numero_nfe, serie, modelo, ambiente), ref mensagem);
        }

        public static object GetPedidoMEI(int numero_doc, int numero_caixa)
        {
            string mensagem = "";
            return Converter(new ControllerPedidoPreVendaCompleta(GetConfig()).GetPreVenda(numero_doc, numero_caixa), ref mensagem);
        }

        /// <summary>
        /// The access key of the invoice of the sale with the given guid; empty when it has none.
        /// </summary>
        public static string GetChaveAcesso(string apiGuid)
        {
            var vendas = new IntegracaoBriveVo.Controller.BriveVoController(GetConfig()).GetVendasNotaFiscal(apiGuid);
            return vendas.valido ? vendas.data.chave_acesso : "";
        }

        private static Mireria.DataManager.Modelo.Pedido Converter(IntegracaoBriveVo.API.Models.BriveVo.API.PedidoPreVendaCompleta resposta, ref string mensagem, int id = 0)
        {
            if (!resposta.valido || resposta.data == null)
            {
                mensagem = resposta.message;
                return null;
            }
            return PedidoPreVendaCompletaToPedido.DoConversion(resposta.data, id);
        }
    }
}

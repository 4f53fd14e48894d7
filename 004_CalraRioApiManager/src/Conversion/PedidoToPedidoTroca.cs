/*
 * Builds the store service's exchange payload from a local exchange order. It maps the return and
 * new-sale keys and replaces the local cashier code with the store-service user id. It fetches the
 * original sale through ApiManagerController.GetPedido to learn that sale's seller, and zeroes the
 * refund or the credit according to the exchange type. Each local item becomes one returned-item
 * entry.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Controller;
using System;
using PedidoItem = Mireria.DataManager.Modelo.PedidoItem;

namespace CalraRio.ApiManager.Conversion
{
    public static class PedidoToPedidoTroca
    {
        public static IntegracaoBriveVo.API.Models.BriveVo.API.PedidoTroca DoConversion(Mireria.DataManager.Modelo.Pedido pedidoDataManager)
        {
            var modeloApi = new IntegracaoBriveVo.API.Models.BriveVo.API.PedidoTroca();

            modeloApi.api_guid_devolucao = pedidoDataManager.Chave;
            modeloApi.api_guid_nova_venda = pedidoDataManager.ChaveTroca;
            modeloApi.cliente_id = pedidoDataManager.ClienteID;
            modeloApi.caixa_funcoes_id = pedidoDataManager.IntegracaoCaixaId;
            
            // The local cashier code is the default; it is swapped for BriveVoUsuarioID only when
            // the code is positive and a local seller with that key exists.
            var usuarioId = pedidoDataManager.UsuarioCaixaCod;
            if (pedidoDataManager.UsuarioCaixaCod > 0)
            {
                var usuarioConvertido = Mireria.DataManager.Util.ControleFactory<Vendedor>.GetLocal().BuscarById(pedidoDataManager.UsuarioCaixaCod);
                if(!(usuarioConvertido is null))
                {
                    usuarioId = usuarioConvertido.BriveVoUsuarioID;
                }
            }

            modeloApi.usuario_id = usuarioId;
            // IDVendaOrigem is cast to int here and converted through its string form for the
            // lookup below.
            modeloApi.venda_devolucao_id = (int)pedidoDataManager.IDVendaOrigem;

            modeloApi.valor_devolvido = pedidoDataManager.TrocaValorDevolvido;
            modeloApi.valor_credito = pedidoDataManager.TrocaValorCredito;

            string mensagemErro = "";

            //Buscar funcionário que realizou a venda orginal.
            var pedido = ApiManagerController.GetPedido(int.Parse(pedidoDataManager.IDVendaOrigem.ToString()), ref mensagemErro);

            // If the original sale cannot be fetched, the seller falls back to the user id chosen
            // above.
            var vendedorIDVendaOriginal = usuarioId;

            if (!(pedido is null))
                vendedorIDVendaOriginal = pedido.VendedorID;

            // This check runs after the lookup and overrides it, so an exchange with no origin
            // sale id but a new-sale key always sends seller 1.
            if(pedidoDataManager.IDVendaOrigem == 0 && !string.IsNullOrEmpty(pedidoDataManager.ChaveTroca))
                vendedorIDVendaOriginal = 1;

            modeloApi.venda_origem_funcionario_id = vendedorIDVendaOriginal;


            // PagarDiferenca and SalvarCredito send only the credit, and DevolverValor only the refund. Any
            // other type keeps both amounts.
            switch ((TipoTrocaEnum)pedidoDataManager.TipoTroca)
            {
                case TipoTrocaEnum.PagarDiferenca:
                    modeloApi.valor_devolvido = 0;
                    break;
                case TipoTrocaEnum.SalvarCredito:
                    modeloApi.valor_devolvido = 0;
                    break;
                case TipoTrocaEnum.DevolverValor:
                    modeloApi.valor_credito = 0;
                    break;

            }
            modeloApi.item_devolucao = GetItensDevolvidos(pedidoDataManager);

            return modeloApi;
        }

        /// <summary>
        /// Includes every item of the order, even one with zero returned quantity.
        /// QuantidadeDevolvida is cast to float and Preco is used as the item value. The grade id
        /// comes from PedidoToPedidoVendasInsert.GetIDProduto.
        /// </summary>
        private static System.Collections.Generic.List<PedidoTrocaItem> GetItensDevolvidos(Mireria.DataManager.Modelo.Pedido pedidoDataManager)
        {
            try
            {
                var modeloApi = new System.Collections.Generic.List<PedidoTrocaItem>();

                foreach (PedidoItem item in pedidoDataManager.Itens)
                {
                    var itemApi = new PedidoTrocaItem();
                        
                    itemApi.produto_empresa_grade_id = PedidoToPedidoVendasInsert.GetIDProduto(item);
                    itemApi.produto_id = item.Mercadoria.ID;
                    itemApi.quantidade = (float)item.QuantidadeDevolvida;
                    itemApi.valor = item.Preco;
                    modeloApi.Add(itemApi);
                }

                return modeloApi;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }




    }
}

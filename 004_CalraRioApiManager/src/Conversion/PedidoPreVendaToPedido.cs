/*
 * Converts a pre-sale record from the store service into a local Pedido. DoConversion copies
 * identifiers, sale date and time, NFC-e fiscal fields, customer data and the pre-sale number,
 * then adjusts the fiscal status for emission type 9. The whole sale value becomes a single item
 * line. A cancelled sale also gets the cancelling user's name through a lookup in the local seller
 * table, using the default local connection string.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using System;
using System.Collections.Generic;
using System.Linq;
using static CalraRio.ApiManager.Conversion.Util.StringUtils;

namespace CalraRio.ApiManager.Conversion
{
    public class PedidoPreVendaToPedido
    {
        public static Pedido DoConversion(PedidoPreVendaData modeloBriveVo)
        {
            Pedido modeloPedido = new Pedido
            {
                ID = modeloBriveVo.id.ToIntSafe(),
                DataVenda = modeloBriveVo.api_data_hora_venda.ToDateTimeSafe().ToShortDateString().ToDateTimeSafe(),
                HoraVenda = modeloBriveVo.api_data_hora_venda.ToDateTimeSafe(),
                Chave = modeloBriveVo.api_guid,
                VendedorID = modeloBriveVo.funcionario_id.ToIntSafe(),
                cancelado = modeloBriveVo.cancelada,

            };

            if (modeloPedido.cancelado)
            {
                // The id here is the store service's user id, so the match is on
                // BriveVoUsuarioID and not on the local seller key.
                modeloPedido.CancelamentoUsuario = GetUsuarioNomeByMireriaId(modeloBriveVo.usuario_cancelamento_id);
                modeloPedido.CancelamentoDataHora = modeloBriveVo.data_hora_cancelamento.ToDateTimeSafe();
            }

            // NumeroCupomFiscal is assigned only when an NFe number exists, while NFCe_NRO below
            // is always assigned from the same text.
            if (!string.IsNullOrEmpty(modeloBriveVo.numero_nfe))
            {
                modeloPedido.NumeroCupomFiscal = modeloBriveVo.numero_nfe;
            }

            modeloPedido.IntegracaoCaixaId = modeloBriveVo.caixa_funcoes_id;
            modeloPedido.NFCe_Chave = modeloBriveVo.chave_acesso;
            modeloPedido.ChaveSMobile = modeloBriveVo.parent_guid;
            modeloPedido.NFCe_NRO = modeloBriveVo.numero_nfe.ToIntSafe();
            modeloPedido.NFCe_Serie = modeloBriveVo.serie;
            modeloPedido.NFCe_ProtocoloInterno = modeloBriveVo.numero_protocolo;
            modeloPedido.NFCe_DigestValue = modeloBriveVo.digest_value;
            modeloPedido.NFCe_Recibo = modeloBriveVo.numero_recibo;
            modeloPedido.NFCe_TipoEmissao = modeloBriveVo.tipo_emissao.ToIntSafe();
            modeloPedido.NFCe_tpAmb = modeloBriveVo.tipo_ambiente;
            modeloPedido.NFCe_MsgErro = modeloBriveVo.mensagem_erro;
            modeloPedido.NFCe_cStat = modeloBriveVo.codigo_status;
            modeloPedido.NumeroChamada = modeloBriveVo.numero_comanda;
            modeloPedido.Mesa = modeloBriveVo.numero_mesa.ToIntSafe();
            modeloPedido.NFCe_Documento = modeloBriveVo.documento_cliente;

            // An empty series falls back to the cash register number.
            if (string.IsNullOrEmpty(modeloPedido.NFCe_Serie))
            {
                modeloPedido.NFCe_Serie = modeloBriveVo.numero_caixa;
            }

            if (!string.IsNullOrEmpty(modeloBriveVo.data_hora_autorizacao))
            {
                // The zzz specifier appends the UTC offset of the parsed value, so the stored text
                // carries both local time and offset.
                modeloPedido.NFCe_Data = modeloBriveVo.data_hora_autorizacao.ToDateTimeSafe().ToString("yyyy-MM-ddTHH:mm:sszzz");
            }

            // The two inner branches exclude each other because the first needs inutilizada to be
            // false. With no status code, the status is set to 999 and the authorization date is
            // cleared. When inutilizada is set, the status becomes 102 and the emission date
            // replaces the authorization date.
            if (modeloPedido.NFCe_TipoEmissao == 9)
            {
                if (string.IsNullOrEmpty(modeloBriveVo.codigo_status) && modeloBriveVo.inutilizada == false)
                {
                    modeloPedido.NFCe_cStat = "999";
                    modeloPedido.NFCe_Data = string.Empty;
                }

                if (modeloBriveVo.inutilizada)
                {
                    modeloPedido.NFCe_cStat = "102";
                    modeloPedido.NFCe_Data = modeloBriveVo.data_hora_emissao;
                }
            }
            modeloPedido.Observacao = modeloBriveVo.observacao;
            // The pre-sale carries no product lines here, so its total value is stored as one item
            // with quantity 1.
            modeloPedido.Itens = new List<PedidoItem>
            {
                new PedidoItem
                {
                    Quantidade = 1,
                    Preco = modeloBriveVo.valor.ToDecimalSafe()
                }
            };

            // The customer name fills both company and trade name, and the customer document goes
            // into CNPJ whatever its length.
            modeloPedido.Cliente = new Cliente()
            { 
                RazaoSocial = modeloBriveVo.cliente_nome,    
                NomeFantasia = modeloBriveVo.cliente_nome,    
                CNPJ = modeloBriveVo.documento_cliente,
            };

            // An empty number gives 0; any other text must be numeric, or Convert.ToInt32 throws a
            // FormatException.
            modeloPedido.PreVendaNumero = string.IsNullOrEmpty(modeloBriveVo.numero_pre_venda)? 0:Convert.ToInt32(modeloBriveVo.numero_pre_venda);

            return modeloPedido;
        }

        /// <summary>
        /// Looks a seller up by its local primary key and returns its name, or an empty string when
        /// none is found.
        /// </summary>
        private static String GetUsuarioById(string idUsuario)
        {
            var _idUsuario = idUsuario.ToIntSafe();

            var modeloControle = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());

            var usuario = modeloControle.BuscarById(_idUsuario);

            return usuario is null ? "" : usuario.Nome;
        }

        /// <summary>
        /// Returns an empty string for a null or empty id, when the query returns null, and when no
        /// seller matches. Otherwise it returns the name of the first match. The id passes through
        /// ToIntSafe before it is placed in the where clause.
        /// </summary>
        private static String GetUsuarioNomeByMireriaId(string idUsuario)
        {
            if (string.IsNullOrEmpty(idUsuario))
                return string.Empty;

            var _idUsuario = idUsuario.ToIntSafe();

            var modeloControle = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());

            var usuario = modeloControle.BuscarByWhere($"BriveVoUsuarioID = {_idUsuario}");

            if (usuario != null)
                if (usuario.Count > 0)
                    return usuario.FirstOrDefault().Nome;

            return string.Empty;
        }
    }
}

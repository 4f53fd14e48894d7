/*
 * Moves customers, customer types, deleted customers and contacts between the DataManager models
 * and the IntegracaoBriveVo API clients. Each fetch method builds an API controller from
 * GetConfig, forwards its progress to this class's static event under a fixed label, and converts
 * the returned items. The customer and contact senders call Add when the ID is 0 and Edit
 * otherwise, and return the server key, or 0 with a readable reason in the ref mensagem. The two
 * TratarRespostaServidor overloads produce that reason text.
 */
using System.Collections.Generic;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion;
using Mireria.DataManager.Modelo;
using static CalraRio.ApiManager.Controller.ApiManagerController;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.API.Util;
using CalraRio.ApiManager.Model;
using System;
using CalraRio.ApiManager.Conversion.Util;
using ClienteDeletado = CalraRio.ApiManager.Model.ClienteDeletado;

namespace CalraRio.ApiManager.Controller.Integracao.Cliente
{
    public class ControllerCliente : ControllerBase
    {
        new public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        /// <summary>
        /// An empty timestamp fetches every customer, and any other value fetches only changes
        /// since it. On return, timestamp holds the server's date_sync, so passing it back on the
        /// next call makes the next fetch incremental.
        /// </summary>
        public static List<Mireria.DataManager.Modelo.Cliente> GetClientes(ref string timestamp)
        {
            var result = new List<Mireria.DataManager.Modelo.Cliente>();
            var Cliente = new IntegracaoBriveVo.API.Controller.ControllerCliente(GetConfig());

            Cliente.AtualizacaoStatusEvent += delegate (double atual, long total)
            {
                AtualizacaoStatusEvent?.Invoke("Buscando Clientes", atual, total);
            };

            var clientes = string.IsNullOrEmpty(timestamp) ? Cliente.GetAll() : Cliente.GetAllByTimeStamp(timestamp);

            var data = clientes.data;
            foreach (var clienteResponse in data)
            {
                result.Add(ClientesClientesDataToCliente.DoConversion(clienteResponse));
            }
            // This is overwritten only after every item has converted, so a conversion exception
            // leaves the caller's timestamp unchanged.
            timestamp = clientes.date_sync.ToString();

            return result;
        }

        public static List<Mireria.DataManager.ClienteTipo> GetClientesTipos()
        {
            var result = new List<Mireria.DataManager.ClienteTipo>();

            var ClienteTipo = new IntegracaoBriveVo.API.Controller.ControllerClienteTipo(GetConfig());

            ClienteTipo.AtualizacaoStatusEvent += delegate (double atual, long total)
            {
                AtualizacaoStatusEvent?.Invoke("Buscando Tipos de Clientes", atual, total);
            };

            var estoques = ClienteTipo.GetAll();
            var data = estoques.data;

            foreach (var item in data)
            {
                result.Add(ClienteTipoToClienteTipoDataManager.DoConversion(item));
            }

            return result;
        }

        /// <summary>
        /// Always creates the type with Add. On success, the returned key is narrowed from long to
        /// int and written back into GRP_COD on the caller's object.
        /// </summary>
        public static bool EnviarClienteTipo(Mireria.DataManager.ClienteTipo clienteTipoMireria)
        {
            try
            {
                var clienteTipoDataManager = ClienteTipoDataManagerToClienteTipo.DoConversion(clienteTipoMireria);
                var clienteTipoController = new IntegracaoBriveVo.API.Controller.ControllerClienteTipo(GetConfig());

                var resposta = clienteTipoController.Add(clienteTipoDataManager);
                if (resposta.Valido)
                {
                    clienteTipoMireria.GRP_COD = (int)resposta.ChaveIDRetorno;
                    return true;
                }
                return false;
            }
            catch (Exception e)
            {
                // Conversion, network and server exceptions are logged and reported as false, with
                // no message for the caller.
                LogException.Main(e);
                return false;
            }
            
        }

        /// <summary>
        /// Converts each deleted record's id and cliente_id with ToLongSafe. There is no try block,
        /// so API exceptions reach the caller.
        /// </summary>
        public static List<ClienteDeletado> GetClientesDeletados(string timestamp)
        {
            var controllerClienteDeletado = new IntegracaoBriveVo.API.Controller.ControllerClienteDeletado(GetConfig());

            var lista = new List<ClienteDeletado>();

            var clientesDeletados = controllerClienteDeletado.GetAllByTimeStamp(timestamp);
            clientesDeletados.data.ForEach(cliente => lista.Add(new ClienteDeletado()
            {
                id = StringUtils.ToLongSafe(cliente.id),
                cliente_id = StringUtils.ToLongSafe(cliente.cliente_id)
            }));

            return lista;
        }

        public static long EnviarClienteContato(Mireria.DataManager.Modelo.ClienteFone clienteFone,ref string mensagem)
        {
            try
            {

                // Every contact is sent with the fixed type "OUTROS", whatever the phone's kind.
                var clienteContato = new IntegracaoBriveVo.Models.BriveVo.API.ClienteContato()
                {
                    cliente_id = clienteFone.CodigoCliente,
                    contato_ddd = clienteFone.DDD,
                    contato_nome = clienteFone.Nome,
                    contato_telefone = clienteFone.Fone,
                    tipo = "OUTROS"
                };



                var clienteContatoController = new IntegracaoBriveVo.API.Controller.ControllerClienteContato(GetConfig());

                var resposta = new RespostaGeneric();

                // An ID of 0 means a new contact and goes to Add. Any other ID edits that record.
                if (clienteFone.ID == 0)
                {
                    resposta = clienteContatoController.Add(clienteContato);
                }
                else
                {
                    resposta = clienteContatoController.Edit(clienteContato, clienteFone.ID);
                }

                if (resposta.Valido)
                {
                    return resposta.ChaveIDRetorno;
                }
                else
                {
                    mensagem = TratarRespostaServidor(resposta);
                    return 0;
                }
            }
            catch (Exception e)
            {
                // On an exception, mensagem is left as the caller passed it, unlike EnviarCliente,
                // which fills it.
                LogException.Main(e);
                return 0;
            }
        }

        public static long EnviarCliente(Mireria.DataManager.Modelo.Cliente cliente, ref string mensagem)
        {
            try
            {

                var clienteClientesInfo = ClienteToClientesClientesInfo.DoConversion(cliente);
                var clienteClientesController = new IntegracaoBriveVo.API.Controller.ControllerCliente(GetConfig());

                var resposta = new RespostaGeneric();

                if (cliente.ID == 0)
                {
                    resposta = clienteClientesController.Add(clienteClientesInfo);
                }
                else
                {
                    resposta = clienteClientesController.Edit(clienteClientesInfo, cliente.ID);
                }

                if (resposta.Valido)
                {
                    return resposta.ChaveIDRetorno;
                }
                else
                {
                    mensagem = TratarRespostaServidor(resposta);
                    return 0;
                }
            }
            catch (Exception e)
            {
                LogException.Main(e);
                // The exception's text becomes the message. One generic web-service error is
                // replaced with a connection failure notice.
                mensagem = TratarRespostaServidor(e);
                return 0;
            }
        }

        /// <summary>
        /// A response code of 0 is treated as "no server reached". Otherwise the human and message
        /// fields are joined with no separator between them.
        /// </summary>
        static string TratarRespostaServidor(RespostaGeneric resposta)
        {
            string mensagem = string.Empty;

            if (resposta.code != 0)
            {
                mensagem = $"{resposta.human}{resposta.message}";
            }
            else 
            {
                mensagem = "Não foi possível se conectar ao servidor";
            }
            return mensagem;
        }

        /// <summary>
        /// Only an exact match of this message text maps to the connection failure notice. Every
        /// other exception passes its own message through.
        /// </summary>
        static string TratarRespostaServidor(Exception ex)
        {
            string mensagem = string.Empty;

            if (ex.Message == "Erro ao Acessar o WebService. Mensagem do Servidor: OK - OK")
            {
                mensagem = "Não foi possível se conectar ao servidor";
            }
            else
            {
                mensagem = ex.Message;
            }
            return mensagem;
        }
    }
}

/*
 * Static entry point for the integration: most methods forward to a subject controller such as
 * ControllerMercadoria, ControllerCliente, ControllerPedido or the financial and cash-register
 * controllers, and return its result unchanged. Progress reporting runs through the static
 * AtualizacaoStatusEvent: before many calls, the handlers subscribed here are added to the target
 * controller's own event, so status messages raised there reach this class's subscribers.
 * Connection settings come from ControllerBase.GetConfig, which needs ControllerBase.SetConfig to
 * have run first. The exception is where a ConfigBriveVo is passed in, which the local ParseConfig
 * turns into a ConfigModel. Token state lives in BriveVoController, and the connection tests and
 * Logar clear it before calling out.
 */
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.API.Util;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using CalraRio.ApiManager.Controller.Integracao.Bairro;
using CalraRio.ApiManager.Controller.Integracao.Cliente;
using CalraRio.ApiManager.Controller.Integracao.FormaPagamento;
using CalraRio.ApiManager.Controller.Integracao.Mercadoria;
using CalraRio.ApiManager.Controller.Integracao.Pedido;
using CalraRio.ApiManager.Controller.Integracao.Vendedor;
using CalraRio.ApiManager.Model;
using CalraRio.ApiManager.Util;
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Linq;
using Cliente = Mireria.DataManager.Modelo.Cliente;
using ClienteTipo = Mireria.DataManager.ClienteTipo;
using Empresa = Mireria.DataManager.Modelo.Empresa;
using Bairro = Mireria.DataManager.Modelo.Bairro;
using Indicador = Mireria.DataManager.Modelo.Indicador;
using MercadoriaDeletada = CalraRio.ApiManager.Model.MercadoriaDeletada;
using ClienteDeletado = CalraRio.ApiManager.Model.ClienteDeletado;
using ControllerCliente = CalraRio.ApiManager.Controller.Integracao.Cliente.ControllerCliente;
using ControllerBairro = CalraRio.ApiManager.Controller.Integracao.Bairro.ControllerBairro;

namespace CalraRio.ApiManager.Controller
{
    public class ApiManagerController
    {
        /// <summary>
        /// Signature for progress notices: a message plus the current position and the total it is
        /// measured against.
        /// </summary>
        public delegate void AtualizacaoStatusEventHandler(string mensagem, double atual, long total);
        /// <summary>
        /// Static, so one subscriber list is shared by the whole process; the Get methods below
        /// copy its handlers into other controllers' events.
        /// </summary>
        public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        public delegate void AtualizacaoTokenEventHandler(string token, DateTime tokenValidade);
        public static event AtualizacaoTokenEventHandler AtualizacaoTokenEvent;

        /// <summary>
        /// Reports success when ControllerEmpresa.Get returns without throwing; the response itself
        /// is not inspected. Any exception is logged and turned into false.
        /// </summary>
        public static bool TestWebServiceConnection()
        {
            try
            {
                // Clears the token held by BriveVoController before the request, so the check does
                // not rest on a token obtained earlier.
                BriveVoController.InvalidarToken();
                var empresaController = new ControllerEmpresa(ControllerBase.GetConfig());
                var response = empresaController.Get();
                return true;
            }
            catch (Exception ex)
            {
                LogException.Main(ex, "");
                return false;
            }
        }

        /// <summary>
        /// Same test for a profile that need not be the active one: the passed ConfigBriveVo goes
        /// through the ParseConfig below rather than ControllerBase, and a ControllerGrupo request
        /// is made.
        /// </summary>
        public static bool TestWebServiceConnection(ConfigBriveVo config)
        {
            try
            {
                BriveVoController.InvalidarToken();
                var empresaController = new ControllerGrupo(ParseConfig(config));
                var response = empresaController.Get();
                return true;
            }
            catch (Exception ex)
            {
                LogException.Main(ex, "");
                return false;
            }
        }

        /// <summary>
        /// Trusts the health check at the configured StoreUrl first; only when that check itself is
        /// not working does it fall back to a ControllerTestServer request.
        /// </summary>
        public static bool TestarSistemaOnline()
        {
            var config = ControllerBase.GetConfig();
            HealthCheck.HealthCheckResponse resultHealth = HealthCheck.TryHealthCheck(1, config.StoreUrl);

            if (resultHealth.IsWorking)
            {
                // A working check still counts as offline unless Status is exactly "Online";
                // string inequality here is ordinal and case-sensitive.
                if (resultHealth.Status != "Online")
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            else
            {
                //Faz o teste com empreteco de  sistema
                var empresaController = new ControllerTestServer(ControllerBase.GetConfig());
                var responseTestNew = empresaController.Get();

                //Empresta retentativa caso a primeira chamada naõ seja bem sucedida
                if (!responseTestNew.valido)
                {
                    // Only one retry; its result is returned as is, so two failures in a row give
                    // false.
                    responseTestNew = empresaController.Get();
                }

                return responseTestNew.valido;
            }
        }

        /// <summary>
        /// A call with three arguments binds here and not to the overload below, because C# prefers
        /// the candidate that needs no default value. This path uses GetMercadoriasV2 and wires no
        /// status handlers; timestamp is by ref so the callee can hand back a new value.
        /// </summary>
        public static List<Mercadoria> GetMercadorias(int regimeTributario, ref string timestamp, List<Grupo> listaGrupos)
        {
            return ControllerMercadoria.GetMercadoriasV2(regimeTributario, ref timestamp, listaGrupos);
        }

        /// <summary>
        /// Reached only when notificarStatus is passed explicitly.
        /// </summary>
        public static List<Mercadoria> GetMercadorias(int regimeTributario, ref string timestamp, List<Grupo> listaGrupos, bool notificarStatus = true)
        {
            // Adds the handlers subscribed here at this moment to ControllerMercadoria's event;
            // delegates are immutable, so handlers subscribed here later are not forwarded, and a
            // null event adds nothing.
            ControllerMercadoria.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerMercadoria.GetMercadorias(regimeTributario, ref timestamp, listaGrupos, notificarStatus);
        }

        public static List<MercadoriaLoja> GetMercadoriasLojas(string empresa)
        {
            ControllerMercadoria.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            List<MercadoriaLoja> mercadorias = new List<MercadoriaLoja>();
            return ControllerMercadoria.GetMercadoriasLojas(empresa);
        }

        public static List<MercadoriaDeletada> GetMercadoriasDeletadas(string timestamp)
        {
            ControllerMercadoria.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerMercadoria.GetMercadoriasDeletadas(timestamp);
        }

        public static void GetVinculosFiscais()
        {
            ControllerMercadoria.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            ControllerMercadoria.GetVinculosFiscais();
        }

        public static List<MercadoriaPromocao> GetMercadoriasPromocao()
        {
            return ControllerMercadoria.GetMercadoriasPromocao();
        }

        public static List<MercadoriaComposicao> GetMercadoriasComposicao()
        {
            return ControllerMercadoria.GetMercadoriasComposicao();
        }

        public static List<MercadoriaCombo> GetCombos()
        {
            return ControllerMercadoria.GetMercadoriasCombos();
        }

        public static List<RestauranteSetor> GetSetoresImpressao()
        {
            return ControllerMercadoria.GetSetoresImpressao();
        }

        public static List<MercadoriaSetorImpressao> GetMercadoriaSetoresImpressao()
        {
            return ControllerMercadoria.GetMercadoriaSetoresImpressao();
        }

        /// <summary>
        /// timestamp is by ref so ControllerCliente can return an updated value to the caller along
        /// with the list.
        /// </summary>
        public static List<Cliente> GetClientes(ref string timestamp)
        {
            ControllerCliente.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerCliente.GetClientes(ref timestamp);
        }

        public static List<ClienteTipo> GetClientesTipos()
        {
            ControllerCliente.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerCliente.GetClientesTipos();
        }

        public static List<ClienteDeletado> GetClientesDeletadas(string timestamp)
        {
            ControllerMercadoria.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerCliente.GetClientesDeletados(timestamp);
        }

        public static List<CartaoAdministradora> GetCredenciadoras()
        {
            return Integracao.MFe.CredenciadoraController.GetAll();
        }

        public static List<IntegrarLojasMFePOS> GetMfePoss()
        {
            return Integracao.MFe.MfePosController.GetAll();
        }

        public static List<IntegrarLojasMFeAdquirente> GetMfeAdquirentes(Empresa empresa, List<CartaoAdministradora> administradoras)
        {
            return Integracao.MFe.MFeAdquirenteController.GetAll(empresa, administradoras);
        }

        public static List<Cartao> GetCartoes()
        {
            Integracao.CartaoCredito.ControllerCartaoCredito.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return Integracao.CartaoCredito.ControllerCartaoCredito.GetCartoes();
        }

        public static List<ContasReceber> GetFinanceiroRecebimentos(int client_id, string forma_pagamento_id, DateTime data_inicial, DateTime data_final)
        {
            return Integracao.Financeiro.ControllerFinanceiro.GetFinanceiroRecebimentos(client_id, forma_pagamento_id, data_inicial, data_final);
        }

        public static bool GetFinanceiroParcelaStatus(int idPedido, string status)
        {
            return Integracao.Financeiro.ControllerFinanceiro.GetFinanceiroParcelaStatus(idPedido, status);
        }

        public static List<BriveVoFormaPagamento> GetBriveVoFormasPagamentos()
        {
            ControllerFormaPagamento.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerFormaPagamento.GetBriveVoFormasPagamentos();
        }

        public static List<Grupo> GetGrupos()
        {
            Integracao.Grupo.ControllerGrupo.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return Integracao.Grupo.ControllerGrupo.GetGrupos();
        }

        public static List<Bairro> GetBairros()
        {
            ControllerBairro.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerBairro.GetBairros();
        }

        public static List<Vendedor> GetVendedores()
        {
            ControllerVendedor.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerVendedor.GetVendedores();
        }

        public static List<Indicador> GetIndicadores()
        {
            ControllerVendedor.AtualizacaoStatusEvent += AtualizacaoStatusEvent;
            return ControllerVendedor.Getindicadores();
        }

        public static List<Empresa> GetEmpresas()
        {
            return Integracao.Empresa.ControllerEmpresa.GetEmpresas();
        }

        /// <summary>
        /// True only when the login response code is 1, and any other code gives false. The cached
        /// token is cleared first, and exceptions from the request are not caught here.
        /// </summary>
        public static bool Logar(string email, string password)
        {
            BriveVoController.InvalidarToken();
            var usuarioController = new ControllerLogin(ControllerBase.GetConfig());
            var response = usuarioController.Logar(email, password);

            if (response.code == 1)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Stored in ControllerBase, which multiplies it by 1000 each time GetConfig builds a
        /// ConfigModel, so it affects only configs built after this call.
        /// </summary>
        public static void SetTimeout(int timeout)
        {
            ControllerBase.SetTimeout(timeout);
        }

        /// <summary>
        /// pedidoTroca and listaComposicao are optional and are forwarded as null when omitted.
        /// </summary>
        public static bool EnviarPedido(Pedido pedido, List<ContasReceber> contasReceber, List<Cartao> cartoes, Empresa empresa,
            List<BriveVoFormaPagamento> formasPagamentoWeb, Pedido pedidoTroca = null, List<PedidoItemComposicao> listaComposicao = null)
        {
            return ControllerPedido.EnviarPedido(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, pedidoTroca, listaComposicao);
        }

        public static bool EnviarFinanceiroSangria(CaixaLancamento lancamentoMireria)
        {
            return Integracao.Financeiro.ControllerFinanceiro.EnviarFinanceiroSangria(lancamentoMireria);
        }

        public static bool EnviarFinanceiroSuprimento(CaixaLancamento lancamentoMireria)
        {
            return Integracao.Financeiro.ControllerFinanceiro.EnviarFinanceiroSuprimento(lancamentoMireria);
        }

        public static bool EnviarClienteTipo(ClienteTipo clienteTipoMireria)
        {
            return ControllerCliente.EnviarClienteTipo(clienteTipoMireria);
        }

        /// <summary>
        /// mensagem is by ref so ControllerCliente can return a text alongside the long result.
        /// </summary>
        public static long EnviarCliente(Cliente cliente, ref string mensagem)
        {
            return ControllerCliente.EnviarCliente(cliente, ref mensagem);
        }

        public static long EnviarClienteContato(ClienteFone clienteFone, ref string mensagem)
        {
            return ControllerCliente.EnviarClienteContato(clienteFone, ref mensagem);
        }

        /// <summary>
        /// Both pedido and mensagem are by ref, so the callee may replace the order object the
        /// caller holds.
        /// </summary>
        public static bool EnviarTroca(ref Pedido pedido, ref string mensagem)
        {
            return ControllerPedido.EnviarTroca(ref pedido, ref mensagem);
        }

        /// <summary>
        /// Returns true whenever Add returns; a failure inside Add surfaces as an exception, not as
        /// false.
        /// </summary>
        public static bool SalvarInutilizacao(string xml)
        {
            var inutilizadaController = new ControllerNFInutilizacao(ControllerBase.GetConfig());
            inutilizadaController.Add(xml);
            return true;
        }

        public static IList<object> GetPedenteInutizacao()
        {
            List<object> lista = new List<object>();
            var inutilizadaController = new ControllerNFInutilizacao(ControllerBase.GetConfig());

            return lista;
        }

        public static List<Vendedor> BriveVoCarregarPerfilUsuarios(List<Vendedor> lista)
        {
            return ControllerVendedor.BriveVoCarregarPerfilUsuarios(lista);
        }

        /// <summary>
        /// numero_pre_venda is forwarded as the ninth argument, straight after caixa_funcoes_id, so
        /// the forwarded order differs from this method's own parameter order.
        /// </summary>
        public static List<Pedido> GetListaPedidos(int numero_nfce, int serie, DateTime data_inicial, DateTime data_final, bool? faturada, bool? cancelada, int numero_documento, int caixa_funcoes_id = 0, bool pendente = false, bool pre_venda_pdv = false, bool inutilizada = true,int numero_pre_venda = 0)
        {
            return ControllerPedido.GetListaPedidos(numero_nfce, serie, data_inicial, data_final, faturada, cancelada, numero_documento, caixa_funcoes_id,numero_pre_venda, pendente, pre_venda_pdv, inutilizada);
        }

        public static bool DesbloquearPrevenda(string guid)
        {
            return ControllerPedido.DesbloquearPrevenda(guid);
        }

        public static Pedido GetPreVenda(int id, ref string mensagem)
        {
            return ControllerPedido.GetPreVenda(id, ref mensagem);
        }

        public static Pedido GetPedido(int id, ref string mensagem)
        {
            return ControllerPedido.GetPedido(id, ref mensagem);
        }

        public static string GetChaveAcesso(string apiGuid)
        {
           return ControllerPedido.GetChaveAcesso(apiGuid);
        }

        public static Pedido GetPedido(string numero_nfe, string serie, string modelo, string ambiente)
        {
            return ControllerPedido.GetPedido(numero_nfe, serie, modelo, ambiente);
        }

        public static bool EnviarFinanceiroRecebimento(Recebimento recebimento, ref string mensagem, ref RecebimentoRetorno retorno)
        {
            return Integracao.Financeiro.ControllerFinanceiro.EnviarFinanceiroRecebimento(recebimento, ref mensagem, ref retorno);
        }

        public static long FinanceiroCaixaAbrir(CaixaRegistro caixa)
        {
            return Integracao.Financeiro.Caixa.ControllerFinanceiroCaixa.AbrirCaixa(caixa);
        }

        public static long FinanceiroCaixaFechar(CaixaRegistro caixa)
        {
            return Integracao.Financeiro.Caixa.ControllerFinanceiroCaixa.FecharCaixa(caixa);
        }

        public static List<CaixaRegistro> FinanceiroCaixaAberto()
        {
            return Integracao.Financeiro.Caixa.ControllerFinanceiroCaixa.GetCaixa();
        }

        /// <summary>
        /// The defaults 0, empty string and null are passed on unchanged to GetTotalizador.
        /// </summary>
        public static List<CaixaLancamento> Totalizador(long caixa_id, long usuario = 0, string turno = "", DateTime? data_inicial = null, DateTime? data_final = null)
        {
            return Integracao.Financeiro.Caixa.ControllerFinanceiroCaixa.GetTotalizador(caixa_id, usuario, turno, data_inicial, data_final);
        }

        public static object GetPedidoMEI(int numero_doc, int numero_caixa)
        {
            return ControllerPedido.GetPedidoMEI(numero_doc, numero_caixa);
        }

        public static string ReturnToken()
        {
            return BriveVoController.ReturnToken();
        }

        public static DateTime ReturnTokenValidade()
        {
            return BriveVoController.ReturnTokenValidade();
        }

        /// <summary>
        /// Lets a caller put back a token and expiry previously read through ReturnToken and
        /// ReturnTokenValidade.
        /// </summary>
        public static void SetToken(string token, DateTime tokenValidade)
        {
            BriveVoController.SetToken(token, tokenValidade);
        }

        /// <summary>
        /// Builds a ConfigModel from any profile, not only the one held by ControllerBase. Unlike
        /// ControllerBase.ParseConfig, it sets no Timeout or LojaSelecionada, and it cuts URLs
        /// without "softauth" at "device" instead of appending a suffix.
        /// </summary>
        public static ConfigModel ParseConfig(ConfigBriveVo model)
        {
            ConfigModel _configModel = new ConfigModel();

            string result1 = "";
            // Keeps everything before the first "softauth": for "abc/softauth/device/1" the parts
            // are "abc/" and "/device/1", so StoreUrl becomes "abc/softauth". A null URL throws at
            // ToString.
            string[] ss = model.URL.ToString().Split(new string[] { "softauth" }, StringSplitOptions.None);

            if (ss.Count() > 1)
            {
                result1 = ss[0];
                result1 = string.Format("{0}softauth", result1);
            }
            else
            {
                // Without "softauth", the URL is cut before the first "device": "abc/device/1"
                // gives "abc/", and a URL holding neither word is kept whole.
                result1 = model.URL.ToString().Split(new string[] { "device" }, StringSplitOptions.None)[0];
            }


            _configModel.StoreUrl = result1;
            _configModel.ClientID = model.ClientID;
            _configModel.DeviceID = model.DeviceID;
            // The profile's SecretID becomes the model's ClientSecret.
            _configModel.ClientSecret = model.SecretID;

            return _configModel;
        }
    }
}

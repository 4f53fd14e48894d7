/*
 * Client for the establishment's remote REST endpoints for the establishment itself, its orders
 * and its menu of categories, options, products and additionals. Each call builds a
 * bearer-authorised request through RequestService.MakeRequest and may add a JSON body. It runs
 * the request on a URL built from the environment base address, usually the configured
 * establishment id, and the method's arguments. The caller gets a ResultModel whose Data is the
 * raw response body, and exceptions come back as a failed ResultModel instead of being thrown. Two
 * background loops poll pending and cancelled orders every 40 seconds and pass each result to
 * events; Start/Stop flags and per-loop generation counters control them.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Threading;
using System.Threading.Tasks;
using QuadeRix.Api.Enums;
using QuadeRix.Api.Models;
using QuadeRix.Api.Models.QuadeRixModels.CategoryManagement;
using QuadeRix.Api.Models.QuadeRixModels.ProductManagement;

namespace QuadeRix.Api.Service
{
    /// <summary>
    /// Between calls it keeps only config, token, base URL and the polling state; each request is
    /// independent and gets its own RestClient inside ExecuteRequest.
    /// </summary>
    internal class UaiService
    {
        #region CONFIGURAÇÃO DE AMBIENTE
        /// <summary>
        /// Kept by reference: IdEstabelecimento is read again on every call that puts it in the
        /// URL, while the environment flag is read only in the constructor.
        /// </summary>
        private ConfigModel _config;
        /// <summary>
        /// Sent as the Bearer credential on every request of this class, including
        /// SetEstabelecimentoVincular, whose own token argument only goes into the path.
        /// </summary>
        private string _token { get; set; }
        /// <summary>
        /// "#" is overwritten in the constructor on both branches, so every request uses one of the
        /// two URLs of the config.
        /// </summary>
        string _urlBase { set; get; } = "#";

        /// <summary>
        /// Token and base URL are chosen together from AmbienteHomologacao, so one instance never
        /// mixes the two environments; switching needs a new instance. A null config throws at the
        /// first check.
        /// </summary>
        public UaiService(ConfigModel config)
        {
            _config = config;

            if (_config.AmbienteHomologacao)
            {
                _token = "<SANDBOX_API_TOKEN>";
                _urlBase = _config.UrlHomologacao;
            }
            else
            {
                _token = "<PRODUCTION_API_TOKEN>";
                _urlBase = _config.UrlProducao;
            }
        }
        #endregion

        internal ResultModel GetEstabelecimentoConfig()
        {
            // Shared pattern of the request methods: objRet starts empty and is replaced by
            // ExecuteRequest's result; if anything throws first, the catch fills this still-empty
            // model as a 500 failure, so the method returns rather than throws.
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/info/{_config.IdEstabelecimento}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetEstabelecimentoStatus(int status)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                // PUT with no body; the status number goes into the path without checks, e.g.
                // status 1 for establishment 12 gives …/auth/info/12/status_estabelecimento/1.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/info/{_config.IdEstabelecimento}/status_estabelecimento/{status}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        /// <summary>
        /// Returns the active field of the status reply as a bool instead of a ResultModel; the
        /// HTTP success flag is not looked at, only the parsed body.
        /// </summary>
        internal bool GetStatusQuadeRix()
        {
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                var result = RequestService.ExecuteRequest($"{_urlBase}/status", request);
                var json = JObject.Parse(result.Data);
                // A null or non-object body makes Parse throw and a missing active field makes the
                // cast throw; either way the catch runs and the caller sees only false, with the
                // exception detail kept nowhere.
                return (bool)json["active"];
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(null, e);
            }

            return false;
        }
        internal ResultModel GetEstabelecimentoChecarVinculo()
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // GET with no body; whether the link exists is left for the caller to read from
                // Success and Data.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/estabelecimento/checarVinculoID/{_config.IdEstabelecimento}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetEstabelecimentoVincular(string token)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                // The token argument only becomes a path segment, separate from the _token sent in
                // the Authorization header.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/estabelecimento/vincular/{token}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        #region Orders

        /// <summary>
        /// Retorna os pedidos de acordo com o status informado
        /// </summary>
        /// <param name="status"></param>
        /// <returns></returns>
        public ResultModel GetNewOrders(int status)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // The status filter goes in the query string; the new-orders loop calls this with
                // OrderStatus.PENDENTE and GetOrdersCancelled passes CANCELADO.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/pedidos/{_config.IdEstabelecimento}?status={status}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        public ResultModel GetOrdersCancelled()
        {
            // Same endpoint as GetNewOrders with only the status filter changed; the
            // cancelled-orders loop polls through here.
            return GetNewOrders((int)OrderStatus.CANCELADO);
        }

        /// <summary>
        /// Consultar detalhes do pedido
        /// </summary>
        /// <param name="orderId"></param>
        /// <returns></returns>
        public ResultModel GetOrderDetails(string orderId)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Addressed by the order id alone, without the establishment id that most
                // endpoints carry.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/pedido/{orderId}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        /// <summary>
        /// Aceitar pedido
        /// </summary>
        /// <param name="idPedido"></param>
        /// <returns></returns>
        internal ResultModel SetOrderAccept(string idPedido)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                // POST with an empty body, so the order id in the path is all the server receives.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/pedido/confirma/{idPedido}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        /// <summary>
        /// Cancelar pedido
        /// </summary>
        /// <param name="idPedido"></param>
        /// <param name="motivo"></param>
        /// <returns></returns>
        internal ResultModel SetOrderCancel(string idPedido, string motivo)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                // The header is set explicitly even though AddJsonBody also marks the body as
                // JSON.
                request.AddHeader("Content-Type", "application/json");

                // The anonymous property name becomes the JSON key, giving a body of the form
                // {"motivoCancelamento": motivo}; renaming the property changes what the server
                // receives.
                var parameter = new { motivoCancelamento = motivo };
                request.AddJsonBody(parameter);

                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/pedido/cancela/{idPedido}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        
        /// <summary>
        /// Notificar pedido pronto
        /// </summary>
        /// <param name="idPedido"></param>
        /// <returns></returns>
        internal ResultModel SetOrderNotify(string idPedido)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                // Same call shape as SetOrderAccept, differing only in the notifica path segment.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/pedido/notifica/{idPedido}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        #endregion

        #region Products

        /// <summary>
        /// Busca todas as categorias e produtos
        /// </summary>
        /// <returns></returns>
        internal ResultModel GetMenu()
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Returns the establishment's whole menu as one raw body in Data; the narrower
                // getters below each call their own path.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        /// <summary>
        /// Busca todas as culinárias
        /// </summary>
        /// <returns></returns>
        internal ResultModel GetCulinary()
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // One of the few paths without the establishment id, so its reply does not vary
                // with IdEstabelecimento.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/culinarias", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        /// <summary>
        /// Busca todas as categorias
        /// </summary>
        /// <returns></returns>
        internal ResultModel GetCategories()
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // The plural categorias path returns the list; GetCategoryById uses the singular
                // categoria with an id to read one entry.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/categorias", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel GetCategoryById(int idCategoria)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Singular categoria plus an id addresses one category under this establishment.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/categoria/{idCategoria}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel SetStatusCategoryById(int idCategoria, int status)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                // Both id and status are path segments of a PUT with no body, e.g. category 5 with
                // status 0 gives …/categoria/5/status/0.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/categoria/{idCategoria}/status/{status}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel SetUpdateCategoryById(int idCategoria, CategoryModel jsonCategory)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                request.AddHeader("Content-Type", "application/json");
                // The CategoryModel is serialized as the body; the path carries idCategoria apart
                // from the model's own id field, and nothing here checks that the two match.
                request.AddJsonBody(jsonCategory);
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/categoria/{idCategoria}/alterar", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel SetNewCategory(CategoryModel jsonCategory)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                request.AddHeader("Content-Type", "application/json");
                request.AddJsonBody(jsonCategory);
                // Creation posts to categoria/novo with no id in the path; the model's id is sent
                // with whatever value it holds, 0 if never set.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/categoria/novo", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel GetOptionById(int idOpcao)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Singular opcao with an id reads one option; GetOptions uses the plural opcoes
                // with a category id to list a category's options.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/opcao/{idOpcao}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel GetOptions(int idCategory)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // The id here is a category id, even though the neighbouring opcao paths take an
                // option id in the same position.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/opcoes/{idCategory}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetNewOption(int idCategoria, string jsonOption)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                request.AddHeader("Content-Type", "application/json");
                // Unlike the category, product and additional writers, this one takes the body as
                // a string prepared by the caller rather than as a model object.
                request.AddJsonBody(jsonOption);
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/opcao/{idCategoria}/novo", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetUpdateOptionById(int idCategoria, int idOpcao, string jsonOption)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                request.AddHeader("Content-Type", "application/json");
                request.AddJsonBody(jsonOption);
                // Category id and option id both go in the path, category first:
                // opcao/{idCategoria}/alterar/{idOpcao}.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/opcao/{idCategoria}/alterar/{idOpcao}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetStatusOptionById(int idOpcao, int ativar)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                // The status change names only the option, not its category, and ativar is passed
                // through as a number without checks.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/opcao/{idOpcao}/status/{ativar}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel GetProdutos(int idCategoria)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Lists the products of one category; GetProdutoById reads a single product under
                // the singular produto path.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/produtos/{idCategoria}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel GetProdutoById(int idProduto)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/produto/{idProduto}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel SetNewProduct(int idCategoria, ProductModel jsonProduct)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                request.AddHeader("Content-Type", "application/json");
                // The whole ProductModel is serialized as the body, while the target category is
                // given separately in the path.
                request.AddJsonBody(jsonProduct);
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/produto/{idCategoria}/novo", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetUpdateProductById(int idCategoria, int idProduto, ProductModel jsonProduct)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                request.AddHeader("Content-Type", "application/json");
                request.AddJsonBody(jsonProduct);
                // Path order is category then product; swapping the two int arguments addresses a
                // different product and raises no error here.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/produto/{idCategoria}/alterar/{idProduto}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetStatusProductById(int idProduto, int status)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                // Like the option status call, only the product id and the status appear in the
                // path, with no category.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/produto/{idProduto}/status/{status}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        /// <summary>
        /// Busca todos os adicionais
        /// </summary>
        /// <returns></returns>
        internal ResultModel GetAdditional()
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Plural adicionais with no suffix lists all additionals of the establishment.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/adicionais", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        /// <summary>
        /// Busca a lista de adicionais da categoria informada
        /// </summary>
        /// <param name="idCategoria">Id da categoria</param>
        /// <returns></returns>
        internal ResultModel GetAdditionalByCategory(int idCategoria)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Plural adicionais with an id filters by category, while GetAdditionalByType uses
                // the singular adicional with an id to read by type.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/adicionais/{idCategoria}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        /// <summary>
        /// Busca a lista de adicionais da do tipo informado
        /// </summary>
        /// <param name="idTipo">Id do tipo de adicional</param>
        /// <returns></returns>
        internal ResultModel GetAdditionalByType(int idTipo)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.GET, _token);
                // Same int argument shape as GetAdditionalByCategory; only the singular path
                // segment decides that the id is read as a type.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/adicional/{idTipo}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }

        internal ResultModel SetNewAdditional(int idCategoria, AdditionalModel jsonAdicional)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.POST, _token);
                request.AddHeader("Content-Type", "application/json");
                request.AddJsonBody(jsonAdicional);
                // The AdditionalModel, including its nested opcoes list, is serialized as one JSON
                // body.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/adicional/{idCategoria}/novo", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel SetUpdateAdditionalByType(int idCategoria, int idTipo, AdditionalModel jsonAdicional)
        {
            var objRet = new ResultModel();
            try
            {
                var request = RequestService.MakeRequest(Method.PUT, _token);
                request.AddHeader("Content-Type", "application/json");
                request.AddJsonBody(jsonAdicional);
                // The additional is addressed by category and type, in that order in the path.
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/adicional/{idCategoria}/alterar/{idTipo}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        internal ResultModel RemoveAdditional(int idCategoria, int idTipo)
        {
            var objRet = new ResultModel();
            try
            {
                // DELETE with no body; the same category-then-type pair used by the update picks
                // what is removed.
                var request = RequestService.MakeRequest(Method.DELETE, _token);
                objRet = RequestService.ExecuteRequest($"{_urlBase}/auth/cardapio/{_config.IdEstabelecimento}/adicional/{idCategoria}/remover/{idTipo}", request);
            }
            catch (Exception e)
            {
                RequestService.SetReturnException(objRet, e);
            }

            return objRet;
        }
        #endregion

        #region CLASSE DE SUPORTE

        /// <summary>
        /// Execute getNewOrder automaticamente
        /// </summary>
        public delegate void AutoGetNewOrdersEventHandler(ResultModel resultModel);
        /// <summary>
        /// Both handler types receive the ResultModel of one poll, failed or not, so subscribers
        /// check Success before reading Data.
        /// </summary>
        public delegate void AutoGetNewOrdersCancelledEventHandler(ResultModel resultModel);
        /// <summary>
        /// Raised on a thread-pool thread from the polling task, not on the thread that called
        /// Start; UI subscribers have to marshal back themselves.
        /// </summary>
        public event AutoGetNewOrdersEventHandler AutoGetNewOrders;
        public event AutoGetNewOrdersCancelledEventHandler AutoGetCancelledOrders;

        /// <summary>
        /// Buscar ultimos pedidos automaticamente
        /// </summary>
        public bool BusyAutoGetNewOrders { private set; get; }
        /// <summary>
        /// Set by StartAutoGetCanceledOrders and cleared by StopAutoGetCancelledOrders; the
        /// cancelled loop checks it before each poll.
        /// </summary>
        public bool BusyAutoGetCancelledOrders { private set; get; }
        /// <summary>
        /// Each Start increments its counter, and the loop it launches keeps that value; a loop
        /// stops once the counter has moved past its own value.
        /// </summary>
        private int _newOrdersGeneration;
        private int _cancelledOrdersGeneration;


        // Wrap event invocations inside a protected virtual method
        // to allow derived classes to override the event invocation behavior
        protected virtual void OnAutoGetNewOrders(ResultModel resultModel)
        {
            // The null-conditional call skips the invocation when nobody has subscribed; the poll
            // result is then dropped and polling goes on.
            AutoGetNewOrders?.Invoke(resultModel);
        }
        protected virtual void OnAutoGetCancelledOrders(ResultModel resultModel)
        {
            AutoGetCancelledOrders?.Invoke(resultModel);
        }

        /// <summary>
        /// Iniciar a busca automática de novos pedidos
        /// </summary>
        public void StartAutoGetNewOrders()
        {
            // A second Start while the flag is set does nothing, so this path does not launch a
            // second poller.
            if (BusyAutoGetNewOrders)
                return;

            BusyAutoGetNewOrders = true;
            // Interlocked gives each Start a distinct generation even when Starts run on different
            // threads.
            int generation = Interlocked.Increment(ref _newOrdersGeneration);

            // Task.Run returns at once; the loop runs on the thread pool and Start never waits for
            // the first poll.
            Task.Run(() =>
            {
                Console.WriteLine("StartAutoGetNewOrders");
                // Volatile.Read makes the loop see the latest counter written by a Start on
                // another thread.
                while (BusyAutoGetNewOrders && generation == Volatile.Read(ref _newOrdersGeneration))
                {
                    // Always polls the pending status; a failed request still raises the event,
                    // with Success false, and the loop keeps going.
                    var resultModel = GetNewOrders((int)OrderStatus.PENDENTE);
                    OnAutoGetNewOrders(resultModel);
                    // The flag is checked only after the sleep, so Stop takes effect within 40
                    // seconds plus any request in progress; e.g. Stop 5 s after a poll ends the
                    // loop about 35 s later with no further poll.
                    Thread.Sleep(TimeSpan.FromSeconds(40));
                }
            });
        }
        /// <summary>
        /// Mirror of StartAutoGetNewOrders with its own flag and counter, so the two loops start
        /// and stop independently.
        /// </summary>
        public void StartAutoGetCanceledOrders()
        {
            if (BusyAutoGetCancelledOrders)
                return;

            BusyAutoGetCancelledOrders = true;
            int generation = Interlocked.Increment(ref _cancelledOrdersGeneration);

            Task.Run(() =>
            {
                Console.WriteLine("StartAutoGetCancelledOrders");
                while (BusyAutoGetCancelledOrders && generation == Volatile.Read(ref _cancelledOrdersGeneration))
                {
                    // Polls the cancelled list through GetOrdersCancelled and passes the result to
                    // AutoGetCancelledOrders subscribers.
                    var resultModel = GetOrdersCancelled();
                    OnAutoGetCancelledOrders(resultModel);
                    Thread.Sleep(TimeSpan.FromSeconds(40));
                }
            });
        }

        /// <summary>
        /// Parar a busca automática de novos pedidos
        /// </summary>
        public void StopAutoGetNewOrders()
        {
            // Only clears the flag. The running loop exits on its next check; after a quick Stop
            // and Start the old loop also exits there, as a newer loop has started.
            BusyAutoGetNewOrders = false;
            Console.WriteLine("StopAutoGetNewOrders");
        }
        /// <summary>
        /// Clears only the cancelled-orders flag, so the new-orders loop keeps running.
        /// </summary>
        public void StopAutoGetCancelledOrders()
        {
            BusyAutoGetCancelledOrders = false;
            Console.WriteLine("StopAutoGetCancelledOrders");
        }

        #endregion
    }
}

using System;
using QuadeRix.Api.Enums;
using QuadeRix.Api.Models;
using QuadeRix.Api.Models.QuadeRixModels.OrderManagement;
using QuadeRix.Api.Service;
using QuadeRix.Api.Models.QuadeRixModels.CategoryManagement;
using QuadeRix.Api.Models.QuadeRixModels.ProductManagement;

namespace QuadeRix.Api.Controller
{
    /// <summary>
    /// Representa as principais funcionalidades e configurações de um estabelecimento
    /// </summary>
    public class UaiController
    {
        /// <summary>
        /// Every call is delegated to this service. The controller adds no validation or state of
        /// its own.
        /// </summary>
        private UaiService _service;

        /// <summary>
        /// Obtem as principais funcionalidades e configurações de um estabelecimento
        /// </summary>
        /// <param name="config">Configuração principal da dll</param>
        public UaiController(ConfigModel config)
        {
            // The service is built once per controller, so every call from this controller uses
            // the same configuration.
            this._service = new UaiService(config);
        }

        /// <summary>
        /// Retorna configurações do perfil deste estabelecimento
        /// </summary>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetEstabelecimentoConfig()
        {
            // Returns the service's ResultModel unchanged.
            return _service.GetEstabelecimentoConfig();
        }

        /// <summary>
        /// Altera o status de disponibilidade deste estabelecimento
        /// </summary>
        /// <param name="status">Indica se o estabelecimento está Ativado ("1") ou Desativado ("0")</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetEstabelecimentoStatus(int status)
        {
            // Status 1 opens the establishment and 0 closes it. The value is passed on without any
            // range check.
            return _service.SetEstabelecimentoStatus(status);
        }

        /// <summary>
        /// Retorna se este estabelecimento já foi vinculado ao app QuadeRix e se pode acessar este sistema
        /// </summary>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetEstabelecimentoChecarVinculo()
        {
            // Returns whether the establishment is linked and allowed to use this system.
            return _service.GetEstabelecimentoChecarVinculo();
        }

        /// <summary>
        /// Retorna se este estabelecimento já foi vinculado ao app QuadeRix e se pode acessar este sistema
        /// <para>DESCONTINUADO, USE GetEstabelecimentoChecarVinculo()</para>
        /// </summary>
        /// <returns></returns>
        public ResultModel GetEstabelecimentoChecarStatusVinculo()
        {
            // Kept for older callers. It behaves exactly like GetEstabelecimentoChecarVinculo.
            return GetEstabelecimentoChecarVinculo();
        }

        /// <summary>
        /// Vincula um estabelecimento ao Uai Server
        /// </summary>
        /// <param name="token">token</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetEstabelecimentoVincular(string token)
        {
            // The token is forwarded as given. It is not checked for null or empty text here.
            return _service.SetEstabelecimentoVincular(token);
        }

        /// <summary>
        /// Retorna as informações de uma Categoria
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetCategoryById(int idCategoria)
        {
            // Passes the category id through unchanged.
            return _service.GetCategoryById(idCategoria);
        }

        /// <summary>
        /// Retorna uma lista com todas as categorias
        /// </summary>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetCategories()
        {
            // Returns every category of this establishment.
            return _service.GetCategories();
        }
        /// <summary>
        /// Retorna a lista de culinárias
        /// <para>CULINARIAS</para>
        /// </summary>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetCulinary()
        {
            // Returns the list of culinary types.
            return _service.GetCulinary();
        }

        /// <summary>
        /// Indica se este estabelecimento possui um cardápio disponível
        /// </summary>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetMenu()
        {
            // Reports whether this establishment has a menu available.
            return _service.GetMenu();
        }

        /// <summary>
        /// Retorna todos os novos pedidos na lista de confirmação de pedidos
        /// </summary>
        /// <param name="status">Indica se irá retornar pedidos com status Pendentes (OrderStatus.PENDENTE) ou Confirmados (OrderStatus.CONFIRMADO)</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetNewOrders(int status)
        {
            // The status is an int rather than OrderStatus. Callers cast the enum, where PENDENTE
            // is 0 and CONFIRMADO is 1.
            return _service.GetNewOrders(status);
        }

        /// <summary>
        /// Retorna as informações de uma opção
        /// </summary>
        /// <param name="idOpcao">Indentificador da opção</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetOptionById(int idOpcao)
        {
            // Passes the option id through unchanged.
            return _service.GetOptionById(idOpcao);
        }

        /// <summary>
        /// Obtem a lista de opções dentro desta categoria
        /// </summary>
        /// <param name="idCategory">Indentificador da categoria</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetOptions(int idCategory)
        {
            // Passes the category id through unchanged.
            return _service.GetOptions(idCategory);
        }

        /// <summary>
        /// Retorna os detalhes de um pedido
        /// </summary>
        /// <param name="idPedido">Identificador do pedido</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetOrderDetails(string idPedido)
        {
            // The order id is the string cod_pedido, not a number.
            return _service.GetOrderDetails(idPedido);
        }

        /// <summary>
        /// Indica se o QuadeRix está Online
        /// </summary>
        /// <returns></returns>
        public bool GetStatusQuadeRix()
        {
            // Returns a plain bool instead of a ResultModel, so no error detail reaches the
            // caller.
            return _service.GetStatusQuadeRix();
        }

        /// <summary>
        /// Cria uma nova categoria
        /// </summary>
        /// <param name="jsonCategory">JSON da categoria</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetNewCategory(CategoryModel jsonCategory)
        {
            // The model is passed on as given, with no null check.
            return _service.SetNewCategory(jsonCategory);
        }

        /// <summary>
        /// Indica que o estabelecimento recebeu o pedido
        /// </summary>
        /// <param name="idPedido">Identificador do pedido</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetOrderAccept(string idPedido)
        {
            // Marks the order as received by the establishment.
            return _service.SetOrderAccept(idPedido);
        }

        /// <summary>
        /// Cancela um pedido
        /// </summary>
        /// <param name="idPedido">Identificador do pedido</param>
        /// <param name="motivo">Descrição do motivo do cancelamento</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetOrderCancel(string idPedido, string motivo)
        {
            // The reason text is passed on unchanged and may be null or empty.
            return _service.SetOrderCancel(idPedido, motivo);
        }

        /// <summary>
        /// Envia uma notificação para o cliente informando que o pedido está pronto
        /// </summary>
        /// <param name="idPedido">Indentificador do pedido</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetOrderNotify(string idPedido)
        {
            // Notifies the customer that the order is ready.
            return _service.SetOrderNotify(idPedido);
        }

        /// <summary>
        /// Altera o status de uma categoria
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <param name="status">Indica se o estabelecimento está Ativado ("1") ou Desativado ("0")</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetStatusCategoryById(int idCategoria, int status)
        {
            // Status 1 activates the category and 0 deactivates it.
            return _service.SetStatusCategoryById(idCategoria, status);
        }

        /// <summary>
        /// Atualiza os dados de uma categoria
        /// </summary>
        /// <param name="jsonCategory">JSON da categoria</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetUpdateCategoryById(int idCategoria, CategoryModel jsonCategory)
        {
            // The path id and the body are passed separately, and nothing here checks that
            // jsonCategory.id matches idCategoria.
            return _service.SetUpdateCategoryById(idCategoria, jsonCategory);
        }

        /// <summary>
        /// Cria uma nova opção dentro de uma categoria
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <param name="jsonOption">JSON da opção</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetNewOption(int idCategoria, string jsonOption)
        {
            // Unlike categories and products, the option is sent as raw JSON text, so the caller
            // must serialize it beforehand.
            return _service.SetNewOption(idCategoria, jsonOption);
        }

        /// <summary>
        /// Atualiza os dados de uma opção
        /// </summary>
        /// <param name="idOpcao">Indentificador da opção</param>
        /// <param name="jsonOption">JSON da opção</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetUpdateOptionById(int idCategoria, int idOpcao, string jsonOption)
        {
            // The option is raw JSON text as in SetNewOption. The category id is also required
            // alongside the option id.
            return _service.SetUpdateOptionById(idCategoria, idOpcao, jsonOption);
        }

        /// <summary>
        /// Ativa ou desativa uma opção
        /// </summary>
        /// <param name="idOpcao">Indentificador da opção</param>
        /// <param name="ativar">Indica se o estabelecimento está Ativado ("1") ou Desativado ("0")</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetStatusOptionById(int idOpcao, int ativar)
        {
            // 1 activates the option and 0 deactivates it.
            return _service.SetStatusOptionById(idOpcao, ativar);
        }

        /// <summary>
        /// Retorna todos os produtos deste estabelecimento
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetProdutos(int idCategoria)
        {
            // Returns the products of the given category.
            return _service.GetProdutos(idCategoria);
        }

        /// <summary>
        /// Retorna as informações de um produto
        /// </summary>
        /// <param name="idProduto">Indentificador do produto</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetProdutoById(int idProduto)
        {
            // Passes the product id through unchanged.
            return _service.GetProdutoById(idProduto);
        }

        /// <summary>
        /// Insere um novo produto
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <param name="jsonProduct">JSON do produto</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetNewProduct(int idCategoria, ProductModel jsonProduct)
        {
            // The product model is passed on as given.
            return _service.SetNewProduct(idCategoria, jsonProduct);
        }

        /// <summary>
        /// Atualiza um produto
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <param name="idProduto">Indentificador do produto</param>
        /// <param name="jsonProduct">JSON do produto</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetUpdateProductById(int idCategoria, int idProduto, ProductModel jsonProduct)
        {
            // The ids and the model are forwarded without cross-checking them.
            return _service.SetUpdateProductById(idCategoria, idProduto, jsonProduct);
        }

        /// <summary>
        /// Atualiza o status de um produto
        /// </summary>
        /// <param name="idProduto">Indentificador do produto</param>
        /// <param name="status">Indica o status do produto</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetStatusProductById(int idProduto, int status)
        {
            // The status value is forwarded unchanged.
            return _service.SetStatusProductById(idProduto, status);
        }

        /// <summary>
        /// Retorna a lista dos tipos adicionais disponiveis
        /// </summary>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetAdditional()
        {
            // Returns all add-on types.
            return _service.GetAdditional();
        }

        /// <summary>
        /// Retorna a lista dos tipos adicionais disponiveis
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetAdditionalByCategory(int idCategoria)
        {
            // Returns the add-on types of one category.
            return _service.GetAdditionalByCategory(idCategoria);
        }

        /// <summary>
        /// Retorna a lista dos tipos adicionais disponiveis
        /// </summary>
        /// <param name="idTipo">Indentificador da tipo adicional</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel GetAdditionalByType(int idTipo)
        {
            // Returns the add-ons of one type.
            return _service.GetAdditionalByType(idTipo);
        }

        /// <summary>
        /// Cria um novo tipo adicional dentro de uma determinada categoria
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <param name="jsonAdicional">JSON do tipo adicional</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetNewAdditional(int idCategoria, AdditionalModel jsonAdicional)
        {
            // The add-on model is passed on as given.
            return _service.SetNewAdditional(idCategoria, jsonAdicional);
        }

        /// <summary>
        /// Atualiza os dados de um tipo de adicional
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <param name="idTipo">Indentificador do tipo adicional</param>
        /// <param name="jsonAdicional">JSON do tipo adicional</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel SetUpdateAdditionalByType(int idCategoria, int idTipo, AdditionalModel jsonAdicional)
        {
            // The category, type and model are all forwarded unchanged.
            return _service.SetUpdateAdditionalByType(idCategoria, idTipo, jsonAdicional);
        }

        /// <summary>
        /// Remove um tipo adicional. Para remover todos os tipos de uma categoria, passe idTipo como 0!!
        /// </summary>
        /// <param name="idCategoria">Indentificador da categoria</param>
        /// <param name="idTipo">Indentificador do tipo adicional</param>
        /// <returns>Retorna: "true" se sucesso, "false" se erro encontrado</returns>
        public ResultModel RemoveAdditional(int idCategoria, int idTipo)
        {
            // An idTipo of 0 removes every add-on type in the category, so a default or
            // uninitialised int here deletes everything.
            return _service.RemoveAdditional(idCategoria, idTipo);
        }

        /// <summary>
        /// Inicia a busca por novos Pedidos em caráter de background. 
        /// Obs.: Para acessar as respostas do servidor, deve-se criar um evento chamado SetEventAutoGetNewOrders
        /// </summary>
        public void StartAutoGetNewOrders()
        {
            // Results arrive only through handlers registered with SetEventAutoGetNewOrders, so
            // register them before starting.
            _service.StartAutoGetNewOrders();
        }

        /// <summary>
        /// Inicia a busca por pedidos cancelados em caráter de background. 
        /// Obs.: Para acessar as respostas do servidor, deve-se criar um evento chamado SetEventAutoGetCancelledOrders
        /// </summary>
        public void StartAutoGetCanceledOrders()
        {
            // Results arrive only through SetEventAutoGetCancelledOrders handlers.
            _service.StartAutoGetCanceledOrders();
        }

        /// <summary>
        /// Para o background da busca por novos pedidos, o SetEventAutoGetNewOrders não irá mais disparar quando houver novos pedidos
        /// </summary>
        public void StopAutoGetNewOrders()
        {
            // Stops the polling for new orders. Registered handlers stay attached.
            _service.StopAutoGetNewOrders();
        }

        /// <summary>
        /// Para o background da busca por novos pedidos cancelados, o SetEventAutoGetCancelledOrders não irá mais disparar quando houver novos pedidos cancelados
        /// </summary>
        public void StopAutoGetCancelledOrders()
        {
            // Stops the polling for cancelled orders. Handlers stay attached.
            _service.StopAutoGetCancelledOrders();
        }

        /// <summary>
        /// Obtem as respostas de novos pedidos
        /// </summary>
        /// <param name="eventHandle">Indica o evento em que a resposta será disparada</param>
        /// <param name="removeEvent">Indica que se este evento será removido</param>
        public void SetEventAutoGetNewOrders(Action<ResultModel> eventHandle, bool removeEvent)
        {
            // Each call subscribes a new delegate created from eventHandle.Invoke. Removal works
            // only when the same Action instance is passed again, because equal target and method
            // are matched. A null eventHandle throws when the delegate is created.
            if (removeEvent)
                _service.AutoGetNewOrders -= eventHandle.Invoke;
            else
                _service.AutoGetNewOrders += eventHandle.Invoke;
        }

        /// <summary>
        /// Obtem as respostas dos pedidos canceladps
        /// </summary>
        /// <param name="eventHandle">Indica o evento em que a resposta será disparada</param>
        /// <param name="removeEvent">Indica que se este evento será removido</param>
        public void SetEventAutoGetCancelledOrders(Action<ResultModel> eventHandle, bool removeEvent)
        {
            // Subscription follows the same rules as for new orders: pass the same Action to
            // remove it, and null throws.
            if (removeEvent)
                _service.AutoGetCancelledOrders -= eventHandle.Invoke;
            else
                _service.AutoGetCancelledOrders += eventHandle.Invoke;
        }
    }
}

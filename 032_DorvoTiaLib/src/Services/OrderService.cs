/*
 * Wraps the order endpoints reached through IOrderApi, whose Refit responses it turns into lists,
 * DTOs and domain Pedido objects. Listing pulls page after page into an instance buffer. Totals
 * and single-order lookups make one request each. InsertOrder maps a Pedido into an insert DTO
 * with AutoMapper and posts it. The synchronous methods block on their async counterparts with
 * GetAwaiter().GetResult(). Failures are logged and mostly turned into empty results. The listing,
 * totals and insert methods retry by calling themselves again and count tries in the one
 * attemptCount field they share.
 */
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Threading.Tasks;
using AutoMapper;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Refit;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Models.Dtos.ProfilesAutoMapper.Pedidos;
using DorvoTia.Lib.Models.Dtos.BriveVo.Pedido;
using DorvoTia.Lib.Utils;

namespace DorvoTia.Lib.Services;

/// <summary>
/// Paging position, the order buffer and the retry counter are instance fields changed during each
/// call, so calls made at the same time on one instance would share and overwrite that state.
/// </summary>
public class OrderService : IOrderService
{
    private readonly IOrderApi _orderApi;
    /// <summary>
    /// Holds the DateSync value of the last page read by the most recent GetOrdersAsync run that
    /// completed its loop.
    /// </summary>
    private long _latestTimestamp = 0;
    private readonly List<PedidoPreVendaBriveVoDto> _allOrders = new();
    /// <summary>
    /// One counter is used by GetOrdersAsync, GetOrdersTotalAsync and InsertOrder. A count left by
    /// one method carries into the next. InsertOrder never resets it to zero.
    /// </summary>
    private int attemptCount = 0;
    private int maxAttempts = 3;
    private int maxAttemptsPost = 1;
    /// <summary>
    /// These carry the page position into the recursive retry call, so a retry resumes at the page
    /// that failed rather than at page 1.
    /// </summary>
    private int currentPage;
    private int currentPerPage;
    /// <summary>
    /// Set at most once per instance, on the first call that asks for a page other than 1. It is
    /// never cleared afterwards.
    /// </summary>
    private bool pageIsInformed;

    public OrderService(IOrderApi orderApi) => _orderApi = orderApi;

    public async Task<List<PedidoPreVendaBriveVoDto>> GetOrdersAsync(int? page = 1, int? per_page = 500, string data_inicial = null, string data_final = null,
        bool? faturada = null, bool? cancelada = null, bool? inutilizada = null, bool? pendente = null, bool? pre_venda_pdv = null, string serie = null, string numero_nfce = null,
        int? venda_id = null, int? caixa_funcoes_id = null, bool? integracao_delivery = null, int? entregador_id = null, string numero_pre_venda = null, int? numero_documento = null)
    {
        // The endpoint text is used only in the retry log messages.
        string endpoint = Util.GetEndpointFromInterface<IOrderApi>(nameof(IOrderApi.GetOrders));
        try
        {
            // currentPage is 0 only before the first call on this instance. A later call with a
            // non-default page, including a retry, never sets the flag.
            if (page.HasValue && page != 1 && currentPage == 0)
                pageIsInformed = true;
            
            currentPage = page ?? 1;
            currentPerPage = per_page ?? 500;
            ApiResponse<ResponseModel<PedidoPreVendaBriveVoDto>> response;
            do
            {
                // The query is rebuilt on every pass because currentPage changes between pages.
                var queryParams = new Dictionary<string, string>();
                var parameters = new[]
                {
                    ("page", currentPage.ToString()),
                    ("per_page", currentPerPage.ToString()),
                    ("data_inicial", data_inicial),
                    ("data_final", data_final),
                    ("faturada", faturada?.ToString()),
                    ("cancelada", cancelada?.ToString()),
                    ("inutilizada", inutilizada?.ToString()),
                    ("pendente", pendente?.ToString()),
                    ("pre_venda_pdv", pre_venda_pdv?.ToString()),
                    ("serie", serie),
                    ("numero_nfce", numero_nfce),
                    ("venda_id", venda_id?.ToString()),
                    ("caixa_funcoes_id", caixa_funcoes_id?.ToString()),
                    ("integracao_delivery", integracao_delivery?.ToString()),
                    ("entregador_id", entregador_id?.ToString()),
                    ("numero_pre_venda", numero_pre_venda),
                    ("numero_documento", numero_documento?.ToString())
                };

                // Null or empty values are left out of the query entirely. Booleans are sent as
                // "True" or "False", which is how bool.ToString writes them.
                foreach (var parameter in parameters)
                    if (!string.IsNullOrEmpty(parameter.Item2))
                        queryParams.Add(parameter.Item1, parameter.Item2);

                response = await _orderApi.GetOrders(queryParams).ConfigureAwait(false);
               
                if (response.IsSuccessStatusCode && response.Content?.Data != null)
                {
                    // _allOrders belongs to the instance and is cleared when a call finishes, so a
                    // second call on the same instance returns only its own orders.
                    _allOrders.AddRange(response.Content.Data);
                    // A page that succeeds gives the next page a fresh set of retries.
                    attemptCount = 0;
                }
                else
                {
                    // The log message holds only the Refit error. The pages gathered before it are
                    // not logged.
                    Logger.GravarLog(null, $"Erro na resposta: {response.Error}");
                    // A non-success response is not retried and returns an empty list. Any pages
                    // collected before it are discarded.
                    return new List<PedidoPreVendaBriveVoDto>();
                }
          
                // Stops after one page when the first call of this instance passed a page other
                // than 1 (page defaults to 1), when there is only one page, or when the server
                // sends no next-page URL. So with the default arguments all pages are fetched.
                if (response.Content.LastPage == 1 || response.Content.NextPageUrl is null || pageIsInformed)
                    break;

                // Example: with LastPage 3 and a NextPageUrl on every page but the last, pages 1,
                // 2 and 3 are fetched, and the break after page 3 ends the loop.
                currentPage++;
           
            } while (currentPage <= response.Content.LastPage);

            // response here is the last page fetched, so the timestamp comes from that page.
            _latestTimestamp = response.Content.DateSync;
        
            // A copy is returned because the finally block below empties the buffer.
            return _allOrders.ToList();
        }
        catch (TaskCanceledException ex)
        {
            // Log de tempo de requisição esgotado
            if (attemptCount == maxAttempts)
            {
                // attemptCount is 3 here and is not reset, so a later failure in any method that
                // shares the counter finds it already at its limit.
                Logger.GravarLog(ex, ex.Message ?? "");
                return new List<PedidoPreVendaBriveVoDto>();
            }

            // Example: the first request times out (count 0→1), then two retries fail (1→2, 2→3),
            // and a fourth failure sees 3 and gives up. That makes four requests for the same page
            // in all.
            attemptCount++;
            Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.");
            // The retry runs inside this catch, before this call's finally. The buffer still holds
            // the pages already read, so the retry appends to them and returns the whole set.
            return await GetOrdersAsync(currentPage, currentPerPage, data_inicial, data_final, faturada, cancelada, inutilizada, pendente, pre_venda_pdv, serie, numero_nfce, venda_id,
                caixa_funcoes_id, integracao_delivery, entregador_id, numero_pre_venda, numero_documento);
        }
        catch (Exception ex)
        {
            // Log genérico para outras exceções
            if (attemptCount == maxAttempts)
            {
                Logger.GravarLog(ex, ex.Message ?? "");
                return new List<PedidoPreVendaBriveVoDto>();
            }

            // Any other exception follows the same retry path as a timeout, with the same limit.
            attemptCount++;
            Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.");
            return await GetOrdersAsync(currentPage, currentPerPage, data_inicial, data_final, faturada, cancelada, inutilizada, pendente, pre_venda_pdv, serie, numero_nfce, venda_id,
                caixa_funcoes_id, integracao_delivery, entregador_id, numero_pre_venda, numero_documento);
        }
        finally
        {
            // Runs after every return, including after a recursive retry has finished.
            _allOrders.Clear();
        }
    }

    public List<Pedido> GetOrders(int? page = 1, int? per_page = 500, string data_inicial = null, string data_final = null, bool? faturada = null, bool? cancelada = null, bool? inutilizada = null,
        bool? pendente = null, bool? pre_venda_pdv = null, string serie = null, string numero_nfce = null, int? venda_id = null, int? caixa_funcoes_id = null, bool? integracao_delivery = null,
        int? entregador_id = null, string numero_pre_venda = null, int? numero_documento = null)
    {
        try
        {
            // Blocks the calling thread until all pages have been fetched.
            var result = GetOrdersAsync(page, per_page, data_inicial, data_final, faturada, cancelada, inutilizada, pendente, pre_venda_pdv, serie, numero_nfce, venda_id, caixa_funcoes_id,
                integracao_delivery, entregador_id, numero_pre_venda, numero_documento).GetAwaiter().GetResult();
            
            // A mapper configuration is built on every call. PedidosPreVendaProfile defines how
            // each listing DTO becomes a Pedido.
            var mapper = new MapperConfiguration(cfg => cfg.AddProfile(new PedidosPreVendaProfile())).CreateMapper();
            return mapper.Map<List<Pedido>>(result);
        }
        catch (Exception e)
        {
            // Any mapping or paging exception yields an empty list, so a caller cannot tell a
            // failure apart from having no orders.
            Logger.GravarLog(e, e.Message);
            return new List<Pedido>();
        }
    }

    /// <summary>
    /// Returns the orders plus an error text. The text is empty on success, on an exception, or
    /// when the error body has no "error" field.
    /// </summary>
    public async Task<(List<PedidoVendaCompletaBriveVoDto>, string)> GetFullOrderAsync(string? id, bool? bloquear = null)
    {
        string resultLastError = "";
        try
        {
            var response =  await _orderApi.GetFullOrder(id, bloquear).ConfigureAwait(false);
            if (response.IsSuccessStatusCode && response.Content?.Data != null)
            {
                var orders = new List<PedidoVendaCompletaBriveVoDto>();
                    // The full order DTOs are copied into a new list, which becomes the first item
                    // of the returned tuple.
                    orders.AddRange(response.Content.Data);
                return (orders, string.Empty);
            }
            else
            {
                if (response.Error?.Content != null)
                {
                    // The error body must be a JSON object. If it is not, Parse throws and the
                    // outer catch returns an empty message instead of the server text.
                    var jsonResult = JObject.Parse(response.Error?.Content);
                    resultLastError = jsonResult["error"]?.ToString();
                }
                Logger.GravarLog(null, $"Erro na resposta: {response.Error}");
                return (new List<PedidoVendaCompletaBriveVoDto>(), resultLastError);
            }
        }
        catch (Exception ex)
        {
            // The exception itself is not passed to the logger, only its message.
            Logger.GravarLog(null, "Erro na requisição: " + ex.Message);
            return (new List<PedidoVendaCompletaBriveVoDto>(), string.Empty);
        }
    }

    public Pedido GetFullOrder(string? id, ref string mensagem, bool? bloquear = null)
    {
        var response = GetFullOrderAsync(id, bloquear).GetAwaiter().GetResult();

        var orders = response.Item1;
        var error = response.Item2;
        // This is null when nothing came back, and that null is handed to the mapper below.
        var result = orders.FirstOrDefault();
        // The caller gets the server's "error" text through the ref parameter, or an empty string.
        mensagem = error;

        return new MapperConfiguration(cfg => cfg.AddProfile(new PedidoVendaCompletaProfile())).CreateMapper().Map<Pedido>(result);
    }

    public bool InsertOrder(Pedido? pedido, List<ContasReceber> contasReceber, List<Cartao> cartoes, Empresa empresa, List<BriveVoFormaPagamento> formasPagamentoWeb, Pedido? pedidoTroca = null, List<PedidoItemComposicao> listaComposicao = null)
    {
        try
        {
            // PedidoInsertProfile receives the company, receivables, web payment methods, cards
            // and composition list, so the mapping can draw on more than the order itself.
            var result = new MapperConfiguration(cfg => cfg.AddProfile(new PedidoInsertProfile(empresa, contasReceber, formasPagamentoWeb, cartoes, listaComposicao))).CreateMapper()
                .Map<PedidoInsertDto>(pedido);

            var jsonPedido = JsonConvert.SerializeObject(result, Formatting.Indented);
            
            // The full serialized order is written to the log before every attempt, retries
            // included.
            Logger.GravarLog(null, "Pedido: " + jsonPedido);

            var response = _orderApi.CreateOrder(result).GetAwaiter().GetResult();

            // Only 200 OK counts as success here. Any other status, including other 2xx codes,
            // falls through to return false.
            if (response.StatusCode == HttpStatusCode.OK)
            {
                // The first returned item is serialized and parsed again to read its "id" field.
                // If the field is missing or not an integer, idPedido stays 0, and pedido.ID is
                // set to 0.
                int.TryParse((JToken.Parse(JsonConvert.SerializeObject(response.Content?.Data?.FirstOrDefault())) as JObject)?["id"]?.ToString(), out var idPedido);
                pedido.ID = idPedido;
                
                return true;
            }
            else
            {
                if (response.Error?.Content != null)
                {
                    var jsonResult = JObject.Parse(response.Error.Content);
                    // "errors" is preferred over "error". The server's text is stored on the order
                    // for the caller to read.
                    pedido.CacheErro = jsonResult["errors"]?.ToString() ?? jsonResult["error"]?.ToString();
                }
            }
        }
        catch (TaskCanceledException ex)
        {
            // Log de tempo de requisição esgotado
            if (attemptCount >= maxAttemptsPost)
            {
                Logger.GravarLog(ex, ex.Message ?? "");
                return false;
            }

            attemptCount++;
            Logger.GravarLog(null, $"Sem resposta, tentativa {attemptCount} de {maxAttemptsPost}...");
            // The retry maps and posts the whole order again from the start.
            return InsertOrder(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, pedidoTroca, listaComposicao);
        }
        catch (Exception ex)
        {
            // Log genérico para outras exceções
            if (attemptCount >= maxAttemptsPost)
            {
                Logger.GravarLog(ex, ex.Message ?? "");
                return false;
            }

            attemptCount++;
            Logger.GravarLog(null, $"Sem resposta, tentativa {attemptCount} de {maxAttemptsPost}...");
            return InsertOrder(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, pedidoTroca, listaComposicao);
        }

        return false;
    }

    public async Task<PedidoTotalizadorDto> GetOrdersTotalAsync(int? page = 1, int? per_page = 500, int? caixa_id = null)
    {
        // These locals hide the fields of the same names, so this method does not touch the
        // listing's paging state.
        int currentPage = page ?? 1;
        int currentPerPage = per_page ?? 500;
        var result = new PedidoTotalizadorDto();
        string endpoint = Util.GetEndpointFromInterface<IOrderApi>(nameof(IOrderApi.GetOrdersTotal));

        try
        {
            var response = await _orderApi.GetOrdersTotal(currentPage, currentPerPage, caixa_id).ConfigureAwait(false);
        
            // Verifica se a resposta foi bem-sucedida e contém os dados esperados
            if (response.IsSuccessStatusCode && response.Content != null)
            {
                result = response.Content; // Acesso direto ao PedidoTotalizadorDto
                attemptCount = 0;  // Reseta a contagem de tentativas
            }
            else
            {
                if (response.Error?.Content != null)
                    Logger.GravarLog(null, $"Erro na resposta da API: {response.Error?.Content}");
                // A non-success response is not retried and gives an empty totals object.
                return new PedidoTotalizadorDto();
            }

            return result;
        }
        catch (ApiException ex)
        {
            if (attemptCount == maxAttempts)
            {
                Logger.GravarLog(ex, $"Erro ao obter totais após {maxAttempts} tentativas.");
                // Unlike the listing, the totals path rethrows once its retries run out.
                // GetOrdersTotal passes that exception on to its caller.
                throw;
            }

            attemptCount++;
            Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.");
            // The retry repeats the same page and caixa_id. The count carries over through the
            // shared field.
            return await GetOrdersTotalAsync(currentPage, currentPerPage, caixa_id);  // Chama recursivamente para tentar novamente
        }
        catch (Exception ex)
        {
            if (attemptCount == maxAttempts)
            {
                Logger.GravarLog(ex, $"Erro ao obter pedidos após {maxAttempts} tentativas.");
                throw;
            }

            attemptCount++;
            Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.");
            return await GetOrdersTotalAsync(currentPage, currentPerPage, caixa_id);  // Chama recursivamente para tentar novamente
        }
    }

    public PedidoTotalizadorDto GetOrdersTotal(int? page = 1, int? per_page = 500, int? caixa_id = null) 
        => GetOrdersTotalAsync(page, per_page, caixa_id).GetAwaiter().GetResult();

    /// <summary>
    /// Blocks until GetOrderGuidAsync completes and returns its result unchanged.
    /// </summary>
    public PedidoConsultarGuidDto GetPedidoByGuid(string guid) => GetOrderGuidAsync(guid).GetAwaiter().GetResult();

    public async Task<PedidoConsultarGuidDto> GetOrderGuidAsync(string guid)
    {
        try
        {
            var response = await _orderApi.GetOrderGuid(guid).ConfigureAwait(false);

            // A successful response with an empty Data list returns null. The default object below
            // is returned only on a failed status or an exception.
            if (response.IsSuccessStatusCode && response.Content?.Data is not null)
                return response.Content.Data.FirstOrDefault();
        }
        catch (Exception e)
        {
            Logger.GravarLog(e, e.Message);
        }

        return new PedidoConsultarGuidDto();
    }

    public void UnlockOrder(string guid)
    {
        try
        {
            // Nothing the call returns is awaited or checked. An exception thrown by the call
            // itself is logged and not rethrown.
            _orderApi.UnlockOrder(guid);
        }
        catch (Exception e)
        {
            Logger.GravarLog(e, e.Message);
        }
    }
}

/*
 * Generic REST client that turns attributes on a subclass and on its methods into HTTP requests,
 * sends them through WebController.REQUISICAO and maps the replies to MODEL_GET or
 * RespostaGeneric. Reads go Get, GetByPage, GetByID or GetByFilter to GetWebService, which picks
 * the legacy or V2 parser by API version. GetAll walks GetByPage until the page count from the
 * reply is reached and raises AtualizacaoStatusEvent after each page. Writes go Add to
 * AddWebService as POST and Edit to EditWebService as PUT, sending the model as one JSON form
 * field, as one form field per property, or as a raw body, then read the service's own result
 * code.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Text;
using Newtonsoft.Json.Linq;
using IntegracaoBriveVo.API.Models.GenericModels;
using IntegracaoBriveVo.API.Models.BriveVo;
using IntegracaoBriveVo.API.Util;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;
using Newtonsoft.Json;

namespace IntegracaoBriveVo.API.Controller
{
    /// <summary>
    /// MODEL_GET must derive from ModeloBase&lt;MODEL_DATA_GET&gt; and have a parameterless
    /// constructor so replies can be built and merged. MODEL_DATA_GET needs one so a single data
    /// object can be deserialized into a new item.
    /// </summary>
    public abstract class ControllerBase<MODEL_GET, MODEL_SET, MODEL_DATA_GET, MODEL_DATA_SET> : IController<MODEL_GET, MODEL_SET>
        where MODEL_GET : IntegracaoBriveVo.API.Models.BriveVo.API.ModeloBase<MODEL_DATA_GET>, new() where MODEL_DATA_GET : new()
    {
        /// <summary>
        /// Its StoreUrl is the base URL of every request, and the whole object is passed to
        /// WebController on each call.
        /// </summary>
        private ConfigModel config;
        private const string OLD_SUFIX = "/softauth";
        /// <summary>
        /// atual is the page just fetched, total the page count known so far.
        /// </summary>
        public delegate void AtualizacaoStatusEventHandler(double atual, long total);

        /// <summary>
        /// Raised only by GetAll, once per page.
        /// </summary>
        public event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        protected ControllerBase(ConfigModel config)
        {
            this.config = config;
        }

        /// <summary>
        /// The name "Get" is looked up on the runtime type, so an override's EndPointAPIMethod
        /// attribute wins over the class EndPointAPI address.
        /// </summary>
        public virtual MODEL_GET Get()
        {
            var methodName = MethodInfo.GetCurrentMethod().Name;
            var version = GetApiVersion();
            var endpoint = GetEndPoint(GetType().GetMethod(methodName), version);
            return GetWebService(endpoint, GetUrlBaseByVersion(version, config.StoreUrl), version);
        }

        /// <summary>
        /// V1 pagination gives ".../page/3" for page 3, V2 gives "...?page=3". Only this read
        /// passes the ParameterURL flag on.
        /// </summary>
        public MODEL_GET GetByPage(long page)
        {
            var methodName = MethodInfo.GetCurrentMethod().Name;
            var version = GetApiVersion();

            var endpoint = GetEndPoint(GetType().GetMethod(methodName), version) + GetPaginationAddres(GetPaginationVersion(), page);
            var possuiParametroUrl = GetParameterURL(GetType().GetMethod(methodName));


            return GetWebService(endpoint, GetUrlBaseByVersion(version, config.StoreUrl), version,possuiParametroUrl);
        }

        /// <summary>
        /// Any other pagination value falls back to the V1 path form.
        /// </summary>
        private string GetPaginationAddres(PaginationVersionEnum paginationVersionEnum, long page)
        {
            switch (paginationVersionEnum)
            {
                case PaginationVersionEnum.V1:
                    return "/page/" + page;
                case PaginationVersionEnum.V2:
                    return string.Format("?page={0}", page);
            }
            return "/page/" + page;
        }

        /// <summary>
        /// For id 42 the path becomes "&lt;endpoint&gt;/id/42".
        /// </summary>
        public MODEL_GET GetByID(long id)
        {
            var methodName = MethodInfo.GetCurrentMethod().Name;
            var version = GetApiVersion();
            var endpoint = GetEndPoint(GetType().GetMethod(methodName), version) + "/id/" + id;
            return GetWebService(endpoint, GetUrlBaseByVersion(version, config.StoreUrl), version);
        }
        /// <summary>
        /// The filter is appended as given after a slash, so it must already be in path form.
        /// </summary>
        public MODEL_GET GetByFilter(string filter)
        {
            var methodName = MethodInfo.GetCurrentMethod().Name;
            var version = GetApiVersion();
            var endpoint = GetEndPoint(GetType().GetMethod(methodName), version) + "/" + filter;
            return GetWebService(endpoint, GetUrlBaseByVersion(version, config.StoreUrl), version);
        }

        /// <summary>
        /// Endpoint, version, parameter name and form flag all come from the method named "Edit" on
        /// the runtime type. There is no raw-body option on this path.
        /// </summary>
        public virtual RespostaGeneric Edit(MODEL_SET modelo, long? id)
        {
            var methodName = MethodInfo.GetCurrentMethod().Name;
            return EditWebService(modelo, id, GetEndPoint(GetType().GetMethod(methodName), GetVersion(GetType().GetMethod(methodName))), GetParameterName(GetType().GetMethod(methodName)), GetUrlBaseByVersion(GetVersion(GetType().GetMethod(methodName)), config.StoreUrl), GetConfigPostForm(GetType().GetMethod(methodName)));
        }

        /// <summary>
        /// Returns the store URL unchanged for every version; GetEndPoint also routes addresses
        /// through it, so they pass through as written.
        /// </summary>
        private string GetUrlBaseByVersion(ApiVersionEnum apiVersionEnum, string storeUrl)
        {
            return storeUrl;
        }

        public virtual RespostaGeneric Add(MODEL_SET modelo)
        {
            // The method name is taken from the caller's frame when the type has a public method
            // of that name; otherwise Add itself is used. If a subclass calls it under another name,
            // the attributes are read from that method instead. Inlining of the override could
            // also change which frame is found.
            var methodName = new StackTrace().GetFrame(1).GetMethod().Name;
            // Falls back to "Add" when the caller's name is not a public method of this type, for
            // example when a private helper calls Add.
            if (GetType().GetMethod(methodName) == null)
            {
                methodName = MethodInfo.GetCurrentMethod().Name;
            }

            // Reads endpoint, version, parameter name and both ConfigPostForm flags from the same
            // resolved method.
            return AddWebService(modelo, GetEndPoint(GetType().GetMethod(methodName), GetVersion(GetType().GetMethod(methodName))), GetParameterName(GetType().GetMethod(methodName)), GetUrlBaseByVersion(GetVersion(GetType().GetMethod(methodName)), config.StoreUrl), GetConfigPostForm(GetType().GetMethod(methodName)),GetConfigPostRaw(GetType().GetMethod(methodName)));
        }
        /// <summary>
        /// final starts at 1 and is reset after each page to the total page count from that reply,
        /// so the loop grows to match the server. With last_page 3, pages 1–3 are fetched and
        /// events (1,3), (2,3), (3,3) are raised. A total of 0 ends the loop after page 1 and
        /// reports (1,1).
        /// </summary>
        public MODEL_GET GetAll()
        {
            try
            {
                long i = 1;
                long final = 1;
                var retorno = new MODEL_GET()
                {
                    data = new List<MODEL_DATA_GET>()
                };
                for (; i <= final; i++)
                {
                    var resp = GetByPage(i);
                    // An invalid page is returned as is, and the pages gathered before it are
                    // dropped.
                    if (!resp.valido)
                        return resp;
                    // date_sync ends up as the last page's value, while JSONResposta holds all raw
                    // bodies joined with no separator.
                    retorno.date_sync = resp.date_sync;
                    retorno.data.AddRange(resp.data);
                    retorno.valido = true;
                    retorno.JSONResposta += resp.JSONResposta;

                    final = GetTotalPage(resp);
                    AtualizacaoStatusEvent?.Invoke(i, (final == 0) ? i : final);
                }
                return retorno;
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// V1 reads the total from meta.page.count, V2 from last_page; any other value uses the V1
        /// field.
        /// </summary>
        private long GetTotalPage(MODEL_GET page)
        {
            switch (GetPaginationVersion())
            {
                case PaginationVersionEnum.V1:
                    return page.meta.page.count;
                case PaginationVersionEnum.V2:
                    return page.last_page;
            }
            return page.meta.page.count;
        }

        /// <summary>
        /// Round-trips through JSON, so keys are the property names Json.NET writes and values are
        /// converted to TValue.
        /// </summary>
        public Dictionary<string, TValue> ToDictionary<TValue>(object obj)
        {
            var json = JsonConvert.SerializeObject(obj);
            return JsonConvert.DeserializeObject<Dictionary<string, TValue>>(json);
        }

        /// <summary>
        /// attrAsRaw puts the JSON in the request body. attrAsFormFields sends each non-null public
        /// property as a string field. With neither flag the JSON goes in one field named
        /// parameterName, and with both flags the body and the fields are both set. Trailing
        /// slashes are trimmed from the endpoint.
        /// </summary>
        private RespostaGeneric AddWebService(MODEL_SET model, string endpoint, string parameterName, string urlBase, bool attrAsFormFields = false, bool attrAsRaw=false)
        {
            var reqWS = new RequisicaoModel();
            reqWS.UrlBase = urlBase;

            reqWS.Metodo = Method.POST;
            reqWS.EndPoint = endpoint.TrimEnd('/');
            var JSON = JSONController.ConverterParaJSON(model, false, false);
            if (attrAsRaw)
            {
                reqWS.JSONRequisicao = JSON;
            }
            if (attrAsFormFields)
            {
                reqWS.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();

                Type listType = model.GetType();
                PropertyInfo[] props = listType.GetProperties();
                foreach (PropertyInfo prop in props)
                {
                    if (prop.GetValue(model, null) != null)
                    {
                        reqWS.FORMRequisicao.Add(prop.Name, prop.GetValue(model, null).ToString());
                    }
                }
            }
            if (!attrAsFormFields && !attrAsRaw)
            {
                reqWS.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
                reqWS.FORMRequisicao.Add(parameterName, JSON);
            }
            LogException.Main(null, "Requisição:\n" + reqWS.Metodo.ToString() + " - " + reqWS.UrlBase + reqWS.EndPoint+"\n"+JSON);

            var respWS = WebController.REQUISICAO(this.config, reqWS, false, true);
            // Any 2xx status counts as HTTP success here, unlike EditWebService, which requires
            // exactly 200.
            bool sucessoHTTP = respWS.CodigoHTTP >= 200 && respWS.CodigoHTTP < 300;

            // On success the body is parsed by Json.NET before logging, so it must be valid JSON
            // to get this far.
            LogException.Main(null, string.Format("Resposta:\n{0}", sucessoHTTP ? JsonConvert.DeserializeObject(respWS.RespJSON.ToString()) : respWS.RespJSON));

            var resposta = new RespostaGeneric();

            // Any non-2xx status returns before the body's code is examined; its body is not
            // deserialized.
            if (!sucessoHTTP)
            {
                resposta.Valido = false;
                resposta.human = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem;
                resposta.message = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem + " - " + respWS.RespJSON?.ToString();
                return resposta;
            }

            // This first pass only reads code, human and message from the body.
            var respostaJSONSerializada = (RespostaGeneric)JSONController.ConverterParaObjeto(respWS.RespJSON.ToString(), new RespostaGeneric());

            if (respostaJSONSerializada.code == (int)EnumTipoRespostaSW.SUCESSO || respostaJSONSerializada.code == (int)EnumTipoRespostaSW.SUCESSO_SEM_DADOS)
            {
                // Selects the value of the top-level "data" property for the id lookup.
                var dados = JObject.Parse(respWS.RespJSON.ToString()).Children().Where(w => w.Path == "data").Values();
                resposta.ChaveIDRetorno = GetIDFromResult(dados);
                resposta.Valido = true;
                resposta.Adicionado = true;
                resposta.human = "Cadastrado com Sucesso";
                return resposta;
            }
            else if (respostaJSONSerializada.code == (int)EnumTipoRespostaSW.DADOS_INVALIDOS)
            {
                resposta.code = respostaJSONSerializada.code;
                resposta.human = respostaJSONSerializada.human + ": ";
                resposta.message = respostaJSONSerializada.message;
                List<string> dados = new List<string>();
                var dadosResp = JObject.Parse(respWS.RespJSON.ToString()).Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty item in dadosResp)
                {
                    StringBuilder nomeCampoEErros = new StringBuilder();
                    foreach (var item2 in item.Values())
                    {
                        nomeCampoEErros.Append(item2.ToString() + "; ");
                    }
                    // Each error value is followed by "; ", and the trims leave one trailing ';'
                    // per field. Message "Invalid" with field nome holding error "required"
                    // becomes "Invalidnome: required;" before the final trim.
                    dados.Add(item.Name+": "+ nomeCampoEErros.ToString().TrimEnd(';').Trim());
                }
                foreach (var item in dados)
                {
                    resposta.message += item.ToString();
                }
                // Strips trailing spaces, then ';', then ':', so the example above ends as
                // "Invalidnome: required".
                resposta.message = resposta.message.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return resposta;
            }
            else
            {
                // Any other service code passes the service's message and human through with
                // Valido false.
                resposta.Valido = false;
                resposta.message = respostaJSONSerializada.message;
                resposta.human = respostaJSONSerializada.human;
                return resposta;
            }
        }

        /// <summary>
        /// Tries three reply shapes in turn: an "id" child, data as a plain number, and
        /// data.success.id. A failed attempt is swallowed and keeps the earlier value, a later
        /// success overwrites it, and 0 is returned when none fits.
        /// </summary>
        private long GetIDFromResult(IEnumerable<JToken> dados)
        {
            long retorno = 0L;
            try
            {
                retorno = (long)dados.FirstOrDefault().Children()["id"].First();
            }
            catch { }
            try
            {
                retorno = dados.FirstOrDefault().Value<long>();
            }
            catch { }
            try
            {
                retorno = (long)dados.FirstOrDefault()["success"]?["id"];
            }
            catch { }
            return retorno;
        }

        /// <summary>
        /// When possuiParametrUrl is set, the Name and Value of class-level ParameterURL attributes
        /// go into ParametrosURL.
        /// </summary>
        private MODEL_GET GetWebService(string endPoint, string urlBase, ApiVersionEnum apiVersion, bool possuiParametrUrl = false)
        {
            try
            {
                var reqWS = new RequisicaoModel();
                reqWS.UrlBase = urlBase;
                reqWS.EndPoint = endPoint;
                if (possuiParametrUrl)
                {
                    var atributos = Attribute.GetCustomAttributes(GetType());
                    if (atributos.Any())
                    {
                        foreach (var attribute in atributos)
                        {
                            var paramURL = attribute as ParameterURL;
                            if (paramURL != null)
                            {
                                reqWS.ParametrosURL = new System.Collections.Specialized.NameValueCollection();
                                reqWS.ParametrosURL.Add(paramURL.Name, paramURL.Value);
                            }
                        }
                    }
                }
                LogException.Main(null, "Requisição:\n" + reqWS.Metodo.ToString() + " - " + reqWS.UrlBase + reqWS.EndPoint);

                var respWS = WebController.REQUISICAO(this.config, reqWS, false, true);

                // The body is parsed only for logging and only when the status is 200.
                LogException.Main(null, string.Format("Resposta:\n{0}", respWS.CodigoHTTP == 200 ? JsonConvert.DeserializeObject(respWS.RespJSON.ToString()) : respWS.RespJSON));


                // V1 uses the legacy parser, and every other version uses the V2 parser.
                if (apiVersion == ApiVersionEnum.V1)
                {
                    return GetRetornoLegado(respWS);
                }
                return GetRetornoV2(respWS);

            }
            catch (System.Exception ex) { throw ex; }
        }

        /// <summary>
        /// Non-200 gives an invalid result carrying the status, message and raw body. On 200, only
        /// service code 1 deserializes the whole body into MODEL_GET; any other code gives an
        /// invalid result with empty message and human.
        /// </summary>
        private static MODEL_GET GetRetornoLegado(RespostaModel respWS)
        {

            var respostaJSONSerializada = new RespostaGeneric();

            MODEL_GET retorno = new MODEL_GET();

            if (respWS.CodigoHTTP != 200)
            {
                retorno.valido = false;
                retorno.human = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem;
                retorno.message = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem + " - " + respWS.RespJSON?.ToString();
                retorno.JSONResposta = respWS.RespJSON?.ToString();
                return retorno;
            }

            respostaJSONSerializada = (RespostaGeneric)JSONController.ConverterParaObjeto(respWS.RespJSON.ToString(), respostaJSONSerializada);

            if (respostaJSONSerializada.code == 1)
            {
                retorno = (MODEL_GET)JSONController.ConverterParaObjeto(respWS.RespJSON.ToString(), retorno);
                retorno.valido = true;
                retorno.JSONResposta = respWS.RespJSON.ToString();
                return retorno;
            }
            retorno.valido = false;
            retorno.message = "";
            retorno.human = "";
            retorno.JSONResposta = respWS.RespJSON.ToString();
            return retorno;
        }

        /// <summary>
        /// Only status 500 and above is a failure here. 4xx replies are parsed, marked valido and
        /// given code equal to the HTTP status, so callers must check code.
        /// </summary>
        private static MODEL_GET GetRetornoV2(RespostaModel respWS)
        {
            var retorno = new MODEL_GET()
            {
                data = new List<MODEL_DATA_GET>()
            };

            if (respWS.CodigoHTTP >= 500)
            {
                retorno.valido = false;
                retorno.human = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem;
                retorno.message = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem + " - " + respWS.RespJSON?.ToString();
                retorno.JSONResposta = respWS.RespJSON?.ToString();
                return retorno;
            }
            // The body must be a JSON object, or this cast fails.
            var jsonObj = (JObject)JsonConvert.DeserializeObject(respWS.RespJSON.ToString());
            var jsonValues = jsonObj.GetValue("data");
            // A "data" array fills the whole model from the body. {"data":{"id":1}} gives a
            // one-item list, and a missing "data" leaves the list empty.
            if (jsonValues is JArray)
            {
                retorno = (MODEL_GET)JSONController.ConverterParaObjeto(respWS.RespJSON.ToString(), retorno);
            }
            else
            {
                var objRetorno = new MODEL_DATA_GET();
                if (jsonValues != null)
                {
                    retorno.data = new List<MODEL_DATA_GET>() { (MODEL_DATA_GET)JSONController.ConverterParaObjeto(jsonValues.ToString(), objRetorno) };
                }
            }

            retorno.valido = true;
            retorno.JSONResposta = respWS.RespJSON.ToString();
            retorno.code = respWS.CodigoHTTP;
            return retorno;
        }

        /// <summary>
        /// Sends a PUT, using form fields when attrAsFormFields is set and otherwise the JSON under
        /// parameterName. Request and response are written to the console, not to LogException.
        /// </summary>
        private RespostaGeneric EditWebService(MODEL_SET model, long? id, string endpoint, string parameterName, string urlBase, bool attrAsFormFields = false)
        {
            var reqWS = new RequisicaoModel();
            reqWS.UrlBase = urlBase;
            reqWS.Metodo = Method.PUT;
            var endpt = endpoint.TrimEnd('/');
            // With id 7 and endpoint "/api/areas/areas/" the path becomes "/api/areas/areas/7". A
            // null id adds nothing.
            reqWS.EndPoint = endpt + (id == null ? null : "/" + id);
            var JSON = JSONController.ConverterParaJSON(model, false, false);
            Console.WriteLine("EDIT REQUISIÇÃO");
            Console.WriteLine(JSON);
            reqWS.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            if (attrAsFormFields)
            {
                Type listType = model.GetType();
                PropertyInfo[] props = listType.GetProperties();
                foreach (PropertyInfo prop in props)
                {
                    // As in Add, null properties are skipped, so they are left out of the form.
                    if (prop.GetValue(model, null) != null)
                    {
                        reqWS.FORMRequisicao.Add(prop.Name, prop.GetValue(model, null).ToString());
                    }
                }
            }
            else
            {
                reqWS.FORMRequisicao.Add(parameterName, JSON);
            }
            var respWS = WebController.REQUISICAO(this.config, reqWS, false, true);
            Console.WriteLine("EDIT RESPOSTA");
            Console.WriteLine(respWS.RespJSON?.ToString());

            var resposta = new RespostaGeneric();

            if (respWS.CodigoHTTP != 200)
            {
                resposta.Valido = false;
                resposta.human = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem;
                resposta.message = "Erro " + respWS.CodigoHTTP + " - " + respWS.Mensagem + " - " + respWS.RespJSON?.ToString();
                return resposta;
            }

            var respostaJSONSerializada = (RespostaGeneric)JSONController.ConverterParaObjeto(respWS.RespJSON.ToString(), new RespostaGeneric());
            // ChaveIDRetorno is set from data: an integer is read directly, otherwise the first
            // child is read as a number. Failures leave the default.
            if (respostaJSONSerializada.code == (int)EnumTipoRespostaSW.SUCESSO || respostaJSONSerializada.code == (int)EnumTipoRespostaSW.SUCESSO_SEM_DADOS)
            {
                var respObj = JObject.Parse(respWS.RespJSON.ToString());
                var dados = respObj["data"];
                if (dados != null)
                {
                    if (dados.Type == JTokenType.Integer)
                    {
                        resposta.ChaveIDRetorno = dados.Value<long>();
                    }
                    else
                    {
                        try
                        {
                            resposta.ChaveIDRetorno = dados.FirstOrDefault().Value<long>();
                        }
                        catch (Exception) { }
                    }
                }
                resposta.Valido = true;
                resposta.Atualizado = true;
                resposta.human = "Atualizado com Sucesso";
                return resposta;
            }
            else if (respostaJSONSerializada.code == (int)EnumTipoRespostaSW.DADOS_INVALIDOS)
            {
                resposta.code = respostaJSONSerializada.code;
                resposta.human = respostaJSONSerializada.human + ": ";
                resposta.message = respostaJSONSerializada.message;
                List<string> dados = new List<string>();
                var dadosResp = JObject.Parse(respWS.RespJSON.ToString()).Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty item in dadosResp)
                {
                    StringBuilder nomeCampoEErros = new StringBuilder();
                    foreach (var item2 in item.Values())
                    {
                        nomeCampoEErros.Append(item2.ToString() + "; ");
                    }
                    // Unlike Add, each entry keeps its trailing "; " as a separator, so two fields
                    // give "nome: required; email: invalid; ". The final trim then drops the last
                    // "; ".
                    dados.Add(item.Name + ": " + nomeCampoEErros.ToString());

                }
                foreach (var item in dados)
                {
                    resposta.message += item.ToString();
                }
                resposta.message = resposta.message.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return resposta;
            }
            else
            {
                resposta.Valido = false;
                resposta.message = respostaJSONSerializada.message;
                resposta.human = respostaJSONSerializada.human;
                return resposta;
            }
        }

        /// <summary>
        /// Returns the address of the first EndPointAPI on the class, or an empty string when there
        /// is none.
        /// </summary>
        private string GetEndPoint(ApiVersionEnum version = ApiVersionEnum.V1)

        {
            var atributos = Attribute.GetCustomAttributes(GetType());

            foreach (var attribute in atributos)
            {
                var endPoint = attribute as EndPointAPI;

                if (endPoint != null)
                {
                    return GetUrlBaseByVersion(version, endPoint.Address);
                }
            }
            return string.Empty;
        }
        /// <summary>
        /// Uses the class ApiVersion attribute, defaulting to V1.
        /// </summary>
        private ApiVersionEnum GetApiVersion()
        {
            var atributos = Attribute.GetCustomAttributes(GetType());

            foreach (var attribute in atributos)
            {
                var endPoint = attribute as ApiVersion;

                if (endPoint != null)
                {
                    return endPoint.Version;
                }
            }
            return ApiVersionEnum.V1;
        }

        /// <summary>
        /// Uses the class PaginationVersion attribute, defaulting to V1.
        /// </summary>
        private PaginationVersionEnum GetPaginationVersion()
        {
            var atributos = Attribute.GetCustomAttributes(GetType());

            foreach (var attribute in atributos)
            {
                var endPoint = attribute as PaginationVersion;

                if (endPoint != null)
                {
                    return endPoint.Version;
                }
            }
            return PaginationVersionEnum.V1;
        }

        /// <summary>
        /// A method-level EndPointAPIMethod replaces the class address, which is computed first in
        /// any case.
        /// </summary>
        private string GetEndPoint(MethodBase method, ApiVersionEnum version)
        {
            string endEndPoint = GetEndPoint(ApiVersionEnum.V1);
            var atributosMetodo = method.GetCustomAttributes(false);
            foreach (var attribute in atributosMetodo)
            {
                if (attribute is EndPointAPIMethod)
                {
                    EndPointAPIMethod endPointMethod = (EndPointAPIMethod)attribute;
                    return GetUrlBaseByVersion(version, endPointMethod.Address);
                }
            }
            return endEndPoint;
        }

        /// <summary>
        /// Attributes are read with inherit false, so ParameterAPI must be on the exact method
        /// resolved by name; otherwise an empty name is returned.
        /// </summary>
        private string GetParameterName(MethodBase method)
        {
            var atributosMetodo = method.GetCustomAttributes(false);

            foreach (var attribute in atributosMetodo)
            {
                if (attribute is ParameterAPI)
                {
                    ParameterAPI parameterAPI = (ParameterAPI)attribute;
                    return parameterAPI.Name;
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// Returns ConfigPostForm.AttrAsFormField from the method, or false when the attribute is
        /// absent.
        /// </summary>
        private bool GetConfigPostForm(MethodBase method)
        {
            var atributosMetodo = method.GetCustomAttributes(false);

            foreach (var attribute in atributosMetodo)
            {
                if (attribute is ConfigPostForm)
                {
                    ConfigPostForm configAtr = (ConfigPostForm)attribute;
                    return configAtr.AttrAsFormField;
                }
            }
            return false;
        }

        /// <summary>
        /// Reads AttrAsRaw from the same ConfigPostForm attribute, or returns false.
        /// </summary>
        private bool GetConfigPostRaw(MethodBase method)
        {
            var atributosMetodo = method.GetCustomAttributes(false);

            foreach (var attribute in atributosMetodo)
            {
                if (attribute is ConfigPostForm)
                {
                    ConfigPostForm configAtr = (ConfigPostForm)attribute;
                    return configAtr.AttrAsRaw;
                }
            }
            return false;
        }

        /// <summary>
        /// A method-level ApiVersion overrides the class version.
        /// </summary>
        private ApiVersionEnum GetVersion(MethodInfo method)
        {
            var versaoDefault = GetApiVersion();
            var atributoMetodo = method.GetCustomAttributes(false);

            foreach (var attribute in atributoMetodo)
            {
                if (attribute is ApiVersion)
                {
                    ApiVersion ApiVersion = (ApiVersion)attribute;
                    return ApiVersion.Version;
                }
            }
            return versaoDefault;
        }

        /// <summary>
        /// Although it takes a method, it checks only the class for a ParameterURL attribute.
        /// </summary>
        private bool GetParameterURL(MethodBase method)
        {
            var atributosMetodo = Attribute.GetCustomAttributes(GetType());
            foreach (var attribute in atributosMetodo)
            {
                ParameterURL configAtr = attribute as ParameterURL;
                if (configAtr != null)
                {
                    return true;
                }
            }
            return false;
        }
    }
}

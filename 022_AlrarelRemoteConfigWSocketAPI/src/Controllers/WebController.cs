using System;
using System.Collections.Generic;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using Alrarel.RemoteConfigWSocket.API.Models;
using Alrarel.RemoteConfigWSocket.API.Util;

namespace Alrarel.RemoteConfigWSocket.API.Controllers
{
  public static class WebController
  {
    #region **** INVOCA AS CHAMADAS GENERICA DO RESTSHARP COM RECEPÇÃO DE PARAMETROS E JSON ****

    /// <summary>
    /// Envia a Requisição para o WebService e captura o retorno, seja ele True ou False.
    /// </summary>
    /// <param name="_WebBase">O servidor WEB</param>
    /// <param name="_ApiRec">A Controller do WEBSERVICE</param>
    /// <param name="_json">O Json que será enviado para o Web Service</param>
    /// <param name="Metodo">O Metodo de requsição, pode ser GET e POST e outros que o RECV disponibliza</param>
    /// <param name="AddHeaders">Nome de Headers que o servidor pode trabalhar, caso for passado deve ter com tamanho igual a dos valores </param>
    /// <param name="HeadersValues">Valores dos Headers que o servidor pode trabalhar, caso for passado deve ter com tamanho igual a dos nomes</param>
    /// <param name="AddCookies">Nome de Cookie que o servidor pode trabalhar, caso for passado deve ter com tamanho igual a dos valores</param>
    /// <param name="CookiesValues">Valores dos Cookie que o servidor pode trabalhar, caso for passado deve ter com tamanho igual a dos nomes</param>
    /// <param name="AceitaRetornoObsoleto">Aceita o REtorno de código Gone, ou seja obsoleto (true - aceita | false não aceita)</param>
    /// <returns></returns>
    public static RespWS REQUISICAO(string _WebBase,
                                 string _ApiRec,
                                 string _json,
                                 Method Metodo,
                                 string[] AddHeaders = null,
                                 string[] HeadersValues = null,
                                 string[] AddCookies = null,
                                 string[] CookiesValues = null,
                                 bool AceitaRetornoObsoleto = false)
    {
      // Any exception, including network failures, is turned into a BadRequest result instead of
      // propagating.
      try
      {
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;

        RespWS ResultadoReq = new RespWS();
        var client = new RestClient(_WebBase);
        var request = new RestRequest(_ApiRec, Metodo);
        if ((AddHeaders != null) & (HeadersValues != null))
        {
          // Mismatched name/value arrays return null, not a RespWS, so callers passing headers
          // must check for null.
          if (AddHeaders.Length != HeadersValues.Length) return null;
          for (int i = 0; i < AddHeaders.Length; i++)
          {
            request.AddHeader(AddHeaders[i], HeadersValues[i]);
          }
        }
        if ((AddCookies != null) & (CookiesValues != null))
        {
          if (AddCookies.Length != CookiesValues.Length) return null;
          for (int i = 0; i < AddCookies.Length; i++)
          {
            request.AddCookie(AddCookies[i], CookiesValues[i]);
          }
        }
        // Bodies are attached only for POST, PUT and PATCH; a body given with GET is ignored.
        if ((_json != null) & ((Metodo == Method.POST) | (Metodo == Method.PUT) | (Metodo == Method.PATCH)))
          request.AddParameter("application/json; charset=utf-8", _json, ParameterType.RequestBody);
        IRestResponse response = client.Execute(request);

        ResultadoReq.CodigoHttp = response.StatusCode;
        // Throws if RawBytes is null, which lands in the catch as BadRequest.
        ResultadoReq.BodyBytes = Encoding.UTF8.GetString(response.RawBytes);
        ResultadoReq.BodyJson = response.Content;
        ResultadoReq.Cookies = new List<RestResponseCookie>();
        ResultadoReq.Cookies.AddRange(response.Cookies);
        ResultadoReq.ParamsResponse = new List<Parameter>();
        ResultadoReq.ParamsResponse.AddRange(response.Headers);

        // With AceitaRetornoObsoleto, a 410 body is parsed as a RespWS and reported as 200. The
        // raw body is kept in BodyJson, and cookies and headers come from the parsed body, not the
        // response.
        if (AceitaRetornoObsoleto && response.StatusCode == HttpStatusCode.Gone)
        {
          string Aux = ResultadoReq.BodyJson;
          ResultadoReq = JsonConvert.DeserializeObject<RespWS>(Aux);
          ResultadoReq.BodyJson = Aux;
          ResultadoReq.CodigoHttp = HttpStatusCode.OK;
          return ResultadoReq;
        }

        // 200 and 202 both pass through untouched; any other code has its body replaced by the
        // translated text.
        if (response.StatusCode != HttpStatusCode.OK & response.StatusCode != HttpStatusCode.Accepted)
        {
          ResultadoReq.BodyJson = RetornosWebService.TraduzirHttpStatusCode(ResultadoReq.BodyJson);
          string status = RetornosWebService.TraduzirHttpStatusCode(response.StatusCode);
          // Generic translations go after the body text; specific ones go before it. Example:
          // "404. Erro Web Service: NotFound".
          if (status.Contains("Erro Web Service:"))
          {
            ResultadoReq.BodyJson += ". " + status;
          }
          else
          {
            ResultadoReq.BodyJson = status + ". " + ResultadoReq.BodyJson;
          }

          return ResultadoReq;
        }

        return ResultadoReq;
      }
      catch (Exception ex)
      {
        RespWS ResultadoReq = new RespWS();
        ResultadoReq.CodigoHttp = HttpStatusCode.BadRequest;
        // The exception is serialized to JSON so the message carries its full detail.
        ResultadoReq.BodyJson = $"Ouve um erro: {JObject.FromObject(ex).GenerateJson()}";
        return ResultadoReq;
      }
    }
    #endregion
  }
}

using System;
using System.Net;
using Newtonsoft.Json.Linq;
using RestSharp;
using Alrarel.RemoteConfigWSocket.API.Models;
using Alrarel.RemoteConfigWSocket.API.Models.AddConfigs;
using Alrarel.RemoteConfigWSocket.API.Util;

namespace Alrarel.RemoteConfigWSocket.API.Controllers
{
  /// <summary>
  /// Wraps the service endpoints; each synchronous call returns a RemoteConfigAcoes whose Sucesso
  /// is true only for HTTP 200, with the response body or translated error in Mensagem.
  /// </summary>
  public class RemoteConfigFunctions
  {
    public static string WEBSERVICE_FUNCTIONS { get; set; } = "https://webservice.example";

    public RemoteConfigAcoes Login(string Usuario, string Senha, string IP)
    {
      dynamic ObjRes = JObject.FromObject(new { Usuario, Senha, IP });
      // REQUISICAO returns null when header or cookie arrays differ in length; none are passed
      // here, so the result is never null.
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/Login", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes TrocarSenha(string Usuario, string Senha, string IP, string NovaSenha)
    {
      dynamic ObjRes = JObject.FromObject(new { Usuario, Senha, IP, NovaSenha });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/TrocarSenha", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      if (RespostaWS.CodigoHttp == HttpStatusCode.OK)
        Retorno.Sucesso = true;
      else
        Retorno.Sucesso = false;
      return Retorno;
    }

    public RemoteConfigAcoes ListaConfig(string AppName, string CNPJ, string Dispositivo = null, bool? CapturarDefinicoes = null)
    {

      // Null optional arguments are still serialized as JSON nulls, so the service always receives
      // every key.
      dynamic ObjRes = JObject.FromObject(new { AppName, CNPJ, Dispositivo, CapturarDefinicoes });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/ListaConfigs", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes ListaConfigsEspecificas(string AppName, bool? CapturarDefinicoes = null)
    {
      dynamic ObjRes = JObject.FromObject(new { AppName, CapturarDefinicoes });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/ListaConfigsEspecificas", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes ListaConfigsUFs(string AppName, string UF = null, bool? CapturarDefinicoes = null)
    {
      dynamic ObjRes = JObject.FromObject(new { AppName, UF, CapturarDefinicoes });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/ListaConfigsUFs", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes ListaConfigsCidades(string AppName, string Cidade = null, bool? CapturarDefinicoes = null)
    {
      dynamic ObjRes = JObject.FromObject(new { AppName, Cidade, CapturarDefinicoes });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/ListaConfigsCidades", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes ListaConfigsDeCNPJs(string AppName)
    {
      dynamic ObjRes = JObject.FromObject(new { AppName });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/ListaConfigsDeCNPJs", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    [Obsolete("Remover")]
    public RemoteConfigAcoes CadastarConfig(string AppName, string CNPJ, string Dispositivo, string ConfiguracoesPersonalizadas, DateTime ValidadeConfiguracao, string UsuarioAlteracao, string Prioridade = null)
    {
      dynamic ObjRes = JObject.FromObject(new { AppName, CNPJ, Dispositivo, ConfiguracoesPersonalizadas, ValidadeConfiguracao, UsuarioAlteracao, Prioridade });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/GravarConfigs", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes CadastarConfigDispositivo(AdicionarConfigsDispositivo config)
    {
      // The config object is serialized with its own property names, so renaming a model property
      // changes the request body.
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/GravarConfigsEspecificasDispositivo", config.GenerateJson(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes CadastarConfigUf(AdicionarConfigsUf config)
    {
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/GravarConfigsEspecificasUf", config.GenerateJson(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes CadastarConfigCidade(AdicionarConfigsCidade config)
    {
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/GravarConfigsEspecificasCidade", config.GenerateJson(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes CadastarConfigMultiplo(AdicionarConfigsMultiplo config)
    {
      // A 202 Accepted reply keeps its body but still yields Sucesso false here, because only 200
      // counts.
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/GravarConfigsEspecificasMultiplos", config.GenerateJson(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }

    public RemoteConfigAcoes CadastarConfigVariaveis(string AppName, string ConfiguracoesVariaveis, string UsuarioAlteracao)
    {
      dynamic ObjRes = JObject.FromObject(new { AppName, ConfiguracoesVariaveis, UsuarioAlteracao });
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/GravarConfigsVariaveis", ObjRes.ToString(), Method.POST);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }


    public RemoteConfigAcoes ListarAplicacoes()
    {
      // GET sends no body; REQUISICAO attaches JSON only for POST, PUT and PATCH.
      RespWS RespostaWS = WebController.REQUISICAO(WEBSERVICE_FUNCTIONS, @"/api/ListaAplicacoes", null, Method.GET);
      RemoteConfigAcoes Retorno = new RemoteConfigAcoes();
      Retorno.Mensagem = RespostaWS.BodyJson;
      Retorno.Sucesso = (RespostaWS.CodigoHttp == HttpStatusCode.OK);
      return Retorno;
    }





    internal delegate void EventoEnvioConfigHandler(RemoteConfigFunctionsEventArgs e);
    internal event EventoEnvioConfigHandler EnviarConfigEvento;
    internal virtual void OnEnviarConfig(RemoteConfigFunctionsEventArgs e)
    {
      EventoEnvioConfigHandler handler = EnviarConfigEvento;
      if (handler != null)
        handler(e);
    }
    /// <summary>
    /// Fire-and-forget send: the result arrives later through EnviarConfigEvento on a RestSharp
    /// callback thread, not on the caller's thread. With Avulso true no event is raised, neither on
    /// completion nor on failure.
    /// </summary>
    internal void EnviarConfig(RemoteConfigConfig config, string Config, bool Avulso = false)
    {
      DefinirTLS();
      RestClient client = new RestClient(WEBSERVICE_FUNCTIONS);
      RestRequest request = new RestRequest("/api/EnviarDados", Method.POST);
      RemoteConfigFunctionsEventArgs evento = new RemoteConfigFunctionsEventArgs();
      try
      {
        // Parametros is sent as a JSON string nested inside the body, not as an array. Empresa
        // must be non-null or this throws and is reported by the catch below.
        dynamic param = JObject.FromObject(new { config.CNPJ, config.Dispositivo, config.AppName, config.AppVersao, config.NomePC, Config, config.Empresa.NomeEmpresa, config.Empresa.UF, config.Empresa.CodigoCidade, config.Empresa.CodRegimeTributario, Parametros = Newtonsoft.Json.JsonConvert.SerializeObject(config.Parametros) });
        request.AddParameter("application/json; charset=utf-8", param.ToString(), ParameterType.RequestBody);
        client.ExecuteAsync(request, response =>
        {
          if (response.StatusCode == HttpStatusCode.OK)
          {
            evento.Sucesso = true;
            evento.Mensagem = response.Content;
          }
          else
          {
            evento.Sucesso = false;
            evento.Mensagem = "StatusCode: " + response.StatusCode + " - ErrorMessage:" + response.ErrorMessage + " - Content: " + response.Content;
          }
          // The same event args instance is filled before raising, so handlers see the final
          // Sucesso and Mensagem.
          if (!Avulso)
            OnEnviarConfig(evento);
        });
      }
      catch (Exception ex)
      {
        if (!Avulso)
        {
          evento.Sucesso = false;
          evento.Mensagem = ex.Message + " - INNEREXCEPTION: " + ex.InnerException;
          OnEnviarConfig(evento);
        }
      }
    }

    internal delegate void EventoCapturaConfigHandler(RemoteConfigFunctionsEventArgs e);
    internal event EventoCapturaConfigHandler CapturarConfigEvento;
    internal virtual void OnCapturarConfig(RemoteConfigFunctionsEventArgs e)
    {
      EventoCapturaConfigHandler handler = CapturarConfigEvento;
      if (handler != null)
        handler(e);
    }
    /// <summary>
    /// Asynchronous capture; the result is delivered only through CapturarConfigEvento, and the
    /// event is raised on both success and failure.
    /// </summary>
    internal void CapturarConfig(RemoteConfigConfig config)
    {
      try
      {
        // Sets the process-wide protocol, affecting every other connection in the application;
        // falls back to plain TLS if TLS 1.2 cannot be set.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;
      }
      catch (Exception)
      {
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls;
      }
      RestClient client = new RestClient(WEBSERVICE_FUNCTIONS);
      RestRequest request = new RestRequest("/api/CapturarDados", Method.POST);
      RemoteConfigFunctionsEventArgs evento = new RemoteConfigFunctionsEventArgs();
      try
      {
        JObject param = JObject.FromObject(new { config.CNPJ, config.Dispositivo, config.AppName });
        request.AddParameter("application/json; charset=utf-8", param.ToString(), ParameterType.RequestBody);
        client.ExecuteAsync(request, response =>
        {
          if (response.StatusCode == HttpStatusCode.OK)
          {
            evento.Sucesso = true;
            evento.Mensagem = response.Content;
          }
          else
          {
            evento.Sucesso = false;
            evento.Mensagem = "StatusCode: " + response.StatusCode + " - ErrorMessage:" + response.ErrorMessage + " - Content: " + response.Content;
          }
          OnCapturarConfig(evento);
        });
      }
      catch (Exception ex)
      {
        evento.Sucesso = false;
        evento.Mensagem = ex.Message + " - INNEREXCEPTION: " + ex.InnerException;
        OnCapturarConfig(evento);
      }
    }
    /// <summary>
    /// Blocking variant of CapturarConfig that returns the result directly instead of raising an
    /// event.
    /// </summary>
    internal RemoteConfigFunctionsEventArgs CapturarConfigAvulso(RemoteConfigConfig config)
    {
      try
      {
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;
      }
      catch (Exception)
      {
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls;
      }
      RestClient client = new RestClient(WEBSERVICE_FUNCTIONS);
      RestRequest request = new RestRequest("api/CapturarDados", Method.POST);
      RemoteConfigFunctionsEventArgs evento = new RemoteConfigFunctionsEventArgs();
      try
      {
        JObject param = JObject.FromObject(new { config.CNPJ, config.Dispositivo, config.AppName });
        request.AddParameter("application/json; charset=utf-8", param.ToString(), ParameterType.RequestBody);
        IRestResponse response = client.Execute(request);
        evento.Mensagem = response.Content;
        // A 200 whose body is exactly "{}" counts as failure, meaning the service holds no
        // settings for this machine.
        if (response.StatusCode == HttpStatusCode.OK & response.Content != "{}")
          evento.Sucesso = true;
        else
        {
          evento.Sucesso = false;
          evento.Mensagem = "StatusCode: " + response.StatusCode + " - ErrorMessage:" + response.ErrorMessage + " - Content: " + response.Content;
        }
        return evento;
      }
      catch (Exception ex)
      {
        evento.Sucesso = false;
        evento.Mensagem = ex.Message + " - INNEREXCEPTION: " + ex.InnerException;
        return evento;
      }
    }

    [Obsolete]
    private void DefinirTLS()
    {
      try
      {
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;
      }
      catch (Exception)
      {
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls;
      }
    }
  }
}

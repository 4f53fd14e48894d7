using System.Collections.Generic;
using System.Net;
using RestSharp;

namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// Raw result of REQUISICAO; BodyJson holds either the body or a translated error text.
  /// </summary>
  public class RespWS
  {
    public HttpStatusCode CodigoHttp { get; set; }
    public List<RestResponseCookie> Cookies { get; set; }
    public List<Parameter> ParamsResponse { get; set; }
    public string BodyJson { get; set; }
    public string BodyBytes { get; set; }
  }
}

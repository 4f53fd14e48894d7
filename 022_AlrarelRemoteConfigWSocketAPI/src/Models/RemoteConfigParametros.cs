namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// One name/value pair, serialized into the Parametros JSON string.
  /// </summary>
  public class RemoteConfigParametros
  {
    public string Param { get; set; }
    public string Valor { get; set; }
  }
}

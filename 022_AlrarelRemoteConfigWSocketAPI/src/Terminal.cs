using Alrarel.RemoteConfigWSocket.API.Util;

namespace RemoteConfigWSocket.API
{
  /// <summary>
  /// The terminal that RemoteConfigWSockets.RequisitarWS identifies to the service: the same keys
  /// (CNPJ, Dispositivo, AppName) by which the service knows a machine's configuration.
  /// </summary>
  public class Terminal
  {
    public string CNPJ { get; set; }
    public string Dispositivo { get; set; }
    public string AppName { get; set; }

    /// <summary>
    /// The terminal as the JSON text sent after the operation name.
    /// </summary>
    public string ToJson()
    {
      return this.GenerateJson();
    }
  }
}

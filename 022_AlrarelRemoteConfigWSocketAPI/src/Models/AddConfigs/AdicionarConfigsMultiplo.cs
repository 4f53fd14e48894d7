using System;

namespace Alrarel.RemoteConfigWSocket.API.Models.AddConfigs
{
  /// <summary>
  /// Body for saving several targeted configurations in one request.
  /// </summary>
  public class AdicionarConfigsMultiplo
  {
    public string AppName { get; set; }
    public DateTime ValidadeConfiguracao { get; set; }
    public MultiplosLista[] MultiplosLista { get; set; }
  }
}

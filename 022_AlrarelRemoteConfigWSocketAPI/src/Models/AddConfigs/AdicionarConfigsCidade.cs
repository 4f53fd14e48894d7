using System;

namespace Alrarel.RemoteConfigWSocket.API.Models.AddConfigs
{
  /// <summary>
  /// Body for saving one configuration per city; serialized as-is by GenerateJson.
  /// </summary>
  public class AdicionarConfigsCidade
  {
    public string AppName { get; set; }
    public string UsuarioAlteracao { get; set; }
    public DateTime ValidadeConfiguracao { get; set; }
    public string Prioridade { get; set; }
    public CidadesLista[] CidadesLista { get; set; }
  }
}

using System;

namespace Alrarel.RemoteConfigWSocket.API.Models.AddConfigs
{
  /// <summary>
  /// Body for saving configurations per state; the property name UfsLsta is what reaches the JSON.
  /// </summary>
  public class AdicionarConfigsUf
  {
    public string AppName { get; set; }
    public string UsuarioAlteracao { get; set; }
    public DateTime ValidadeConfiguracao { get; set; }
    public string Prioridade { get; set; }
    public UfsLista[] UfsLsta { get; set; }
  }
}

using System;

namespace Alrarel.RemoteConfigWSocket.API.Models.AddConfigs
{
  /// <summary>
  /// Body for saving one configuration for a single company device.
  /// </summary>
  public class AdicionarConfigsDispositivo
  {
    public string AppName { get; set; }
    public string CNPJ { get; set; }
    public string Dispositivo { get; set; }
    public string ConfiguracoesPersonalizadas { get; set; }
    public DateTime ValidadeConfiguracao { get; set; }
    public string UsuarioAlteracao { get; set; }
    public string Prioridade { get; set; }
  }
}

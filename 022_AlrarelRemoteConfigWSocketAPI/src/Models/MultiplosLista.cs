using System.Collections.Generic;

namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// One target entry combining CNPJs, devices, state and city, each with its own user, priority
  /// and configuration.
  /// </summary>
  public class MultiplosLista
  {
    public IEnumerable<string> CNPJ { get; set; }
    public IEnumerable<string> Dispositivo { get; set; }
    public string UF { get; set; }
    public string CodigoCidade { get; set; }
    public string UsuarioAlteracao { get; set; }
    public string Prioridade { get; set; }
    public string Configuracao { get; set; }
  }
}

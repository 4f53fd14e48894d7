using System.Collections.Generic;

namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// One city entry: the listed CNPJs in that city receive Configuracao.
  /// </summary>
  public class CidadesLista
  {
    public IEnumerable<string> CNPJ { get; set; }
    public string CodigoCidade { get; set; }
    public string Configuracao { get; set; }
  }
}

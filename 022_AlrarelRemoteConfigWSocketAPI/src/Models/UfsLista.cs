using System.Collections.Generic;

namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// One state entry: the listed CNPJs in that UF receive Configuracao.
  /// </summary>
  public class UfsLista
  {
    public IEnumerable<string> CNPJ { get; set; }
    public string UF { get; set; }
    public string Configuracao { get; set; }
  }
}

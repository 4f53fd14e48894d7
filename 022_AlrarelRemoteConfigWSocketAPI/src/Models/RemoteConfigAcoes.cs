namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// Objeto que representa o retorno das requisições da classe RemoteConfigFunctions
  /// </summary>
  public class RemoteConfigAcoes
  {
    /// <summary>
    /// Response body on success, or the translated error text on failure.
    /// </summary>
    public string Mensagem { get; set; }
    public bool Sucesso { get; set; }
  }
}

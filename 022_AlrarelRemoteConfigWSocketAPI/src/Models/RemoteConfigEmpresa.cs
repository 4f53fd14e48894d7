namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// Company data sent with each configuration; CodRegimeTributario defaults to 0 when unset.
  /// </summary>
  public class RemoteConfigEmpresa
  {
    public string NomeEmpresa { get; set; }
    public string UF { get; set; }
    public string CodigoCidade { get; set; }
    public int CodRegimeTributario { get; set; }
  }
}

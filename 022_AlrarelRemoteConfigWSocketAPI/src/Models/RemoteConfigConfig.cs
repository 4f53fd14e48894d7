using System;
using System.Collections.Generic;

namespace Alrarel.RemoteConfigWSocket.API.Models
{
  /// <summary>
  /// Objeto que representa uma requisição para aplicar uma Config em um PDV especifico ou em PDVs que atendam à um 
  /// </summary>
  [Obsolete]
  public class RemoteConfigConfig
  {
    /// <summary>
    /// Parametros and Empresa start non-null so callers can set nested fields without creating them
    /// first.
    /// </summary>
    public RemoteConfigConfig()
    {
      Parametros = new List<RemoteConfigParametros>();
      Empresa = new RemoteConfigEmpresa();
    }

    public Guid? IDRCCOnfig { get; set; }
    public string CNPJ { get; set; }
    public string Dispositivo { get; set; }
    public string AppName { get; set; }
    public string AppVersao { get; set; }
    /// <summary>
    /// Not sent by EnviarConfig, which takes the configuration text as a separate argument.
    /// </summary>
    public string Config { get; set; }
    public string NomePC { get; set; }
    public RemoteConfigEmpresa Empresa { get; set; }
    public List<RemoteConfigParametros> Parametros { get; set; }
  }
}

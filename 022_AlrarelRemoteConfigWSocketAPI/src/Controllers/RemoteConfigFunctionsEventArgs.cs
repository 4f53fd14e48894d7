using System;

namespace Alrarel.RemoteConfigWSocket.API.Controllers
{
  /// <summary>
  /// Result passed to the send and capture events; Mensagem carries either the body or a composed
  /// error text.
  /// </summary>
  internal class RemoteConfigFunctionsEventArgs : EventArgs
  {
    public bool Sucesso { get; set; }
    public string Mensagem { get; set; }
  }
}

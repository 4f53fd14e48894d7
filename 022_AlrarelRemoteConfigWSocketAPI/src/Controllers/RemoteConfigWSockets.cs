using System;
using System.Threading;
using RemoteConfigWSocket.API;
using WebSocketSharp;

namespace Alrarel.RemoteConfigWSocket.API.Controllers
{
  public class RemoteConfigWSockets
  {
    /// <summary>
    /// Sends one request and waits for the first reply, up to nTimeout seconds. Returns an empty
    /// string on timeout or any exception.
    /// </summary>
    public string RequisitarWS(Terminal Terminal, string WebSocketURL, string OperacaoRequisicao, int nTimeout = 6)
    {
      try
      {
          using (WebSocket ws = new WebSocket(WebSocketURL))
        {
          // Signalled by the first message so the wait ends early; not disposed here.
          ManualResetEvent RespostaRecebida = new ManualResetEvent(false);

          string Retorno = string.Empty;
          string _Mensagem = Terminal.ToJson();
          if (ws.IsAlive)
            ws.Close();
          ws.SslConfiguration.EnabledSslProtocols = System.Security.Authentication.SslProtocols.Tls12;
          ws.WaitTime = TimeSpan.FromSeconds(nTimeout);

          ws.OnMessage += (sender, e) =>
          {
             Retorno = e.Data;
             ws.Close();
             RespostaRecebida.Set();
          };
          ws.OnOpen += (sender, e) =>
          {
             // The operation prefix is concatenated directly with the terminal JSON, with no
             // separator.
             ws.Send(OperacaoRequisicao + _Mensagem);
          };
          ws.Connect();
          RespostaRecebida.WaitOne(TimeSpan.FromSeconds(nTimeout));
          return Retorno;
        }
      }
      catch (Exception)
      {
        return "";
      }
    }
  }
}

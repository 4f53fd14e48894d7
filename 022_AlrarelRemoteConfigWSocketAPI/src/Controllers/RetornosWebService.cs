using System.Net;
using System.Text.RegularExpressions;

namespace Alrarel.RemoteConfigWSocket.API.Controllers
{
  internal static class RetornosWebService
  {
    #region **** Captura o Retorno do HTTP status codes ****
    /// <summary>
    /// Only a couple of codes have text; every other code becomes "Erro Web Service: &lt;name&gt;",
    /// which WebController checks for.
    /// </summary>
    internal static string TraduzirHttpStatusCode(HttpStatusCode httpStatus)
    {
      switch (httpStatus)
      {
        // 1xx - Informational
        case HttpStatusCode.Continue: return "Continue";
        case HttpStatusCode.SwitchingProtocols: return "The protocol that is being switched to.";
        default:
          return $"Erro Web Service: {httpStatus.ToString()}";
      }
    }

    /// <summary>
    /// Reads the value of the first key in a flat JSON body. Example: {"code":"404","msg":"x"}
    /// gives 404, which translates to "Erro Web Service: NotFound"; a non-numeric value is returned
    /// as-is.
    /// </summary>
    internal static string TraduzirHttpStatusCode(string ReturnJson)
    {
      string retForm;
      try
      {
        // Strips braces, pipes and quotes, so values containing commas or colons split wrongly.
        var texto = Regex.Replace(ReturnJson, "[{|}|\"]", "");
        var pares = texto.Split(',');
        retForm = pares[0].Split(':')[1];
        HttpStatusCode code;
        if (int.TryParse(retForm, out int numero))
          code = (HttpStatusCode)numero;
        else
          return pares[0].Split(':')[1];
        return TraduzirHttpStatusCode(code);
      }
      catch (System.Exception)
      {
        // Any parse failure, such as a body with no colon, yields an empty string.
        return "";
      }
    }
    #endregion
  }
}

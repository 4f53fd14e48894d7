using System.Globalization;
using System.IO;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Alrarel.RemoteConfigWSocket.API.Util
{
  public static class Extensions
  {
    /// <summary>
    /// Serializes with invariant culture so numbers and dates do not depend on the machine's
    /// locale. Example: 1.5 stays "1.5" even under a comma-decimal culture.
    /// </summary>
    public static string GenerateJson(this object obj, bool indent = false, bool nullIgnore = false)
    {
      StringWriter stringWriter = new StringWriter(new StringBuilder(256), CultureInfo.InvariantCulture);
      JsonTextWriter writer = new JsonTextWriter(stringWriter);
      JsonSerializer serializer = new JsonSerializer();
      if (nullIgnore)
        serializer.NullValueHandling = NullValueHandling.Ignore;
      if (indent)
        writer.Formatting = Formatting.Indented;
      serializer.Serialize(writer, obj);
      writer.Flush();
      return stringWriter.ToString();
    }
  }
}

using System;

namespace CalraRio.ApiManager.Conversion.Util
{
    /// <summary>
    /// Date forms the back-office API takes: yyyy-MM-dd text and Unix timestamps in seconds.
    /// </summary>
    public static class DateUtils
    {
        public static string ToDateSafeUSFormat(DateTime data, DateTime valor_padrao = new DateTime())
        {
            return (data == default(DateTime) ? valor_padrao : data).ToString("yyyy-MM-dd");
        }

        public static double DateTimeToUnixTimestamp(DateTime data)
        {
            return (TimeZoneInfo.ConvertTimeToUtc(data) - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
        }

        public static DateTime UnixTimeStampToDateTime(this double unixTimeStamp)
        {
            return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(unixTimeStamp).ToLocalTime();
        }
    }

    /// <summary>
    /// The NFC-e emission type (tpEmis) as the API sends it in tipo_emissao.
    /// </summary>
    public enum NFCeTipoEmissaoIntegracao
    {
        Normal = 1,
        Contingencia_Offline = 9
    }
}

namespace Mireria.ApiFiscal.Util
{
    /// <summary>The CEST of an NCM, under the name this part calls: 003's table look-up.</summary>
    public static class NcmCest
    {
        public static string encontrarCest(string ncm)
        {
            return global::ApiFiscalNFeManager.Util.NcmCest.EncontrarCest(ncm);
        }
    }
}

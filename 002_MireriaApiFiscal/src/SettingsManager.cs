using NFeManager.API.v1.Controllers;

namespace Mireria.ApiFiscal
{
    /// <summary>
    /// State settings the NFC-e files read: the IBGE code of a UF, as 017's XmlController.getcUF
    /// gives it ("RS" gives "43"; an unknown UF gives "").
    /// </summary>
    public static class SettingsManager
    {
        public static string GetCodigoUf(string uf)
        {
            return XmlController.getcUF(uf);
        }
    }
}

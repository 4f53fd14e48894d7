using Mireria.Configuracao;
using Mireria.PrintManager;

namespace ApiFiscalNFeManager
{
    /// <summary>The NFC-e printer of the settings (name, port and model), as 018's ImpressaoNFCe prints the DANFE on it.</summary>
    public static class Printer
    {
        public static Impressora GetImpressora()
        {
            return new Impressora(MireriaConfig.NFCe_Impressora, MireriaConfig.PMPorta, MireriaConfig.PMDLL_Modelo);
        }
    }
}

using Mireria.Configuracao;

namespace Mireria.ApiFiscal
{
    /// <summary>
    /// The NFC-e number sequence (003's GerenciadorNroNFCe) as the 3.10 send dialog calls it: its notes
    /// are always of the configured series.
    /// </summary>
    public class GerenciadorNroNFCe : Mireria.ApiFiscalNFeManager.GerenciadorNroNFCe
    {
        public void SetProximoNumero(int numero)
        {
            SetProximoNumero(numero, MireriaConfig.NFCe_Serie);
        }
    }
}

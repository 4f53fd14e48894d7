/*
 * Opens the multichannel receipt form modally for the given send data, copies its PreventEscape
 * flag onto this service and returns the action the form reports.
 */
using Alrarel.ComprovanteMultichannel.Enums;
using Alrarel.ComprovanteMultichannel.Models;
using System.Windows.Forms;

namespace Alrarel.ComprovanteMultichannel
{
    public class Service
    {
        /// <summary>
        /// Set only by OpenMultichannel; it stays false until that call returns.
        /// </summary>
        public bool PreventEscape;
        
        public Enumeradores.Comprovante_AcaoRealizadaOuARealizar OpenMultichannel(DadosEnvioModel dadosEnvio)
        {
            using (FrmComprovantePagamentoMultichannel mForm = new FrmComprovantePagamentoMultichannel(dadosEnvio))
            {
                // ShowDialog blocks until the form closes, so the values read afterwards are
                // final.
                mForm.ShowDialog();
                this.PreventEscape = mForm.PreventEscape;
                return mForm.AcaoRealizadaOuARealizar;
            }
        }

    }
}

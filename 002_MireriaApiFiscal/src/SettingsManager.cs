using System;
using Mireria.Configuracao;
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

        /// <summary>
        /// Automatic contingency (NFCe_ContingenciaAutomatica): with the SEFAZ reachable the till leaves
        /// contingency (9) for normal emission (1); without it, it enters contingency from now on, as
        /// the sending form does when the SEFAZ does not answer.
        /// </summary>
        public static void ValidarModoContigencia()
        {
            if (Webservice.PingNetwork(Webservice.GetUrlSefazTeste()))
            {
                if (MireriaConfig.NFCe_TipoEmissao == 9)
                    MireriaConfig.NFCe_TipoEmissao = 1;
            }
            else if (MireriaConfig.NFCe_TipoEmissao != 9)
            {
                MireriaConfig.NFCe_TipoEmissao = 9;
                MireriaConfig.NFCe_DataHoraContigencia = DateTime.Now.ToString("dd/MM/yyyyTHH:mm:ss");
            }
        }
    }
}

using System;
using Mireria.Configuracao;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography;

namespace Mireria.ApiFiscal
{
    public class CertificadoInfo
    {
        /// <summary>
        /// metodo GetValidade, retorna a data de validade do certificado
        /// </summary>
        /// <returns>string de contendo a data de vencimento do certificado</returns>
        public static string GetValidade()
        {
            string Vencimento = "";
            if (MireriaConfig.NFCe_X509Certificado != null)
            {
                Vencimento = MireriaConfig.NFCe_X509Certificado.GetExpirationDateString();
            }
            return Vencimento;
        }

        /// <summary>
        /// metodo GetValidadeDias, retorna a quantidade de dias que ainda restam para vencer o certificado
        /// </summary>
        /// <returns>numero de inteiro</returns>
        public static int GetValidadeDias()
        {
            int lDias;

            // The file is read only when the certificate is not marked as installed; otherwise the
            // expiry already held in the config is used.
            if (!MireriaConfig.NFCe_CertificadoInstalado)
            {
                // Leitura do Certificado

                try
                {
                    string file = MireriaConfig.NFCe_CertificadoArquivo;
                    X509Certificate2 cert = new X509Certificate2(file, MireriaConfig.NFCe_CertificadoSenha);
                    // Carrega as informações de validade do certificado

                    string dtVencCertificado = cert.GetExpirationDateString();
                    // The expiry string is produced and parsed under the same current culture, so
                    // both sides read the date the same way.
                    MireriaConfig.NFCe_X509CertificadoValidade = DateTime.Parse(dtVencCertificado);
                    MireriaConfig.NFCe_X509Certificado = cert;
                }
                catch (CryptographicException err)
                {
                    // A wrong password or an unreadable file becomes one general exception with
                    // the original kept as its inner exception.
                    throw new Exception("Arquivo ou Senha do certificado inválidos", err);
                }
            }
            lDias = 0;
            // A missing expiry returns 0 instead of throwing, so summaries and cancellations keep
            // working without a certificate date.
            if (MireriaConfig.NFCe_X509CertificadoValidade == null) return lDias;  //Retorna quando for null para nao dar erro nos Resumos e Cancelamentos
            // Whole days from today's midnight to the expiry; an expiry at 10:00 three days ahead
            // gives 3, and a past expiry gives a negative count.
            lDias = (int)((DateTime)MireriaConfig.NFCe_X509CertificadoValidade).Subtract(DateTime.Today).Days;

            return lDias;
        }

    }
}

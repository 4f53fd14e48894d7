/*
 * Checks before a download that a drive has room for it. TemEspacoEmDisco gets the file size from
 * the server with a HEAD request and triples it. It compares that with the free space of the
 * matching ready drive. When space falls short it raises EspacoInsuficienteException with both
 * figures in megabytes. The error is then shown in a warning box, logged and rethrown.
 */
using System;
using System.IO;
using System.Windows.Forms;
using AutoUpdaterDotNET.Exceptions;

namespace AutoUpdaterDotNET.Controllers.Util
{
    public static class HardDiskManipulation
    {
        /// <summary>
        /// Each value is the unit's size in bytes, so dividing a byte count by it converts to that
        /// unit, truncating.
        /// </summary>
        private enum EnumMedida
        {
            GigaByte = 1073741824,
            MegaByte = 1048576,
            KiloByte = 1024,
            Byte = 1
        }
        /// <summary>
        /// Sums TotalSize over ready drives whose Name equals unidade exactly, so the root form
        /// such as C:\ must be given. No match yields 0.
        /// </summary>
        private static long GetArmazenamentoCapacidadeMaxima(string unidade, EnumMedida retornoMedida = EnumMedida.Byte) {
            long byteBitTotal = 0;
            //itera as unidades do computador 
            foreach (var di in System.IO.DriveInfo.GetDrives()) {
                if (di.IsReady) {
                    if (di.Name == unidade)
                        //adiciona o total de armazenamento da unidades do computador em um variavel 
                        byteBitTotal = byteBitTotal + di.TotalSize;
                }
            }
            return byteBitTotal / (long)retornoMedida;
        }
        /// <summary>
        /// Same matching as above, summing AvailableFreeSpace; returns 0 when no ready drive
        /// matches.
        /// </summary>
        private static long GetArmazenamentoLivre(string unidade, EnumMedida retornoMedida = EnumMedida.Byte) {
            long byteBitFree = 0;

            foreach (var di in System.IO.DriveInfo.GetDrives()) {
                if (di.IsReady) {
                    if (di.Name == unidade)
                        //adiciona o armazenamento disponivel em um variavel 
                        byteBitFree = byteBitFree + di.AvailableFreeSpace;
                }
            }
            return byteBitFree / (long)retornoMedida;
        }
        /// <summary>
        /// Reads Content-Length from a HEAD response. A missing or unparsable header leaves -1,
        /// which with Byte is returned as -1.
        /// </summary>
        private static long GetTamanhoArquivo(string uri, EnumMedida retornoMedida = EnumMedida.Byte) {
            try {
                long result = -1;
                System.Net.WebRequest req = System.Net.WebRequest.Create(uri);
                req.Method = "HEAD";
                using (System.Net.WebResponse resp = req.GetResponse()) {
                    long ContentLength;
                    if (long.TryParse(resp.Headers.Get("Content-Length"), out ContentLength)) {
                        result = ContentLength;
                    }
                }
                return result / (long)retornoMedida;
            }
            catch (Exception ex) {
                throw new Exception(ex.Message);
            }
        }
        public static void TemEspacoEmDisco(string uri, string unidade) {
            try {
                //Byte
                var tamanhoArquivoDownload              = GetTamanhoArquivo(uri, EnumMedida.Byte);
                // Three times the download size is required. Example: a 200 MB file needs more
                // than 600 MB free. A -1 size gives -3, which passes against any non-negative free
                // space.
                var tamanhoArquivoDownload_3x           = (tamanhoArquivoDownload * 3);
                var armazenamentoLivre                  = GetArmazenamentoLivre(unidade, EnumMedida.Byte);

                // Equal values also fail, so free space must be strictly greater.
                if(!(tamanhoArquivoDownload_3x < armazenamentoLivre)){
                    // Integer division to megabytes truncates, so 600 MB plus a few bytes reports
                    // 600.
                    var espacoNecessario                    = (tamanhoArquivoDownload_3x / (1024 * 1024));
                    var espacoDisponivel                    = (armazenamentoLivre / (1024 * 1024));

                    throw new EspacoInsuficienteException(espacoNecessario , espacoDisponivel);
                }
                } catch (Exception e) {
                MessageBox.Show("Erro: " + e.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                LogException.Main(new Exception("Erro: " + e.Message), string.Empty);
                throw;
            }
        }
    }
}

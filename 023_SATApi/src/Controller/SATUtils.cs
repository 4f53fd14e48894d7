using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace SAT.Api.Controller
{
    /// <summary>
    /// Helpers the device adapters and controllers share: reading the reply text a device library
    /// returns, session numbers, base64 and writing the returned XML to disk.
    /// </summary>
    internal static class SATUtils
    {
        private static readonly Random Aleatorio = new Random();
        private static readonly object Trava = new object();

        /// <summary>
        /// File that keeps the next session number between runs (CapturaEGravarNumeroProximaSessao).
        /// </summary>
        internal static string ArquivoNumeroSessao = Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "SATApi", "NumeroSessao.txt");

        /// <summary>
        /// Reads the zero-terminated reply a device library returns. UTF8 true decodes the bytes as
        /// UTF-8, false as the library's single-byte text (Latin-1).
        /// </summary>
        internal static string GetStringFromPointer(IntPtr Ponteiro, bool UTF8)
        {
            if (Ponteiro == IntPtr.Zero)
                return string.Empty;

            List<byte> Bytes = new List<byte>();
            for (int i = 0; ; i++)
            {
                byte b = Marshal.ReadByte(Ponteiro, i);
                if (b == 0) break;
                Bytes.Add(b);
            }
            return (UTF8 ? Encoding.UTF8 : Encoding.GetEncoding("ISO-8859-1")).GetString(Bytes.ToArray());
        }

        /// <summary>
        /// A session number of six digits (100000 to 999999).
        /// </summary>
        internal static int GerarNumeroAleatorio()
        {
            lock (Trava)
            {
                return Aleatorio.Next(100000, 1000000);
            }
        }

        /// <summary>
        /// Returns the stored session number (a random one the first time) and, when Gravar is true,
        /// stores the next one (after 999999 comes 100000).
        /// </summary>
        internal static string CapturaEGravarNumeroProximaSessao(bool Gravar)
        {
            lock (Trava)
            {
                int Numero;
                if (!File.Exists(ArquivoNumeroSessao) || !int.TryParse(File.ReadAllText(ArquivoNumeroSessao).Trim(), out Numero))
                    Numero = Aleatorio.Next(100000, 1000000);

                if (Gravar)
                {
                    Directory.CreateDirectory(Path.GetDirectoryName(ArquivoNumeroSessao));
                    File.WriteAllText(ArquivoNumeroSessao, (Numero >= 999999 ? 100000 : Numero + 1).ToString());
                }
                return Numero.ToString();
            }
        }

        internal static string DecodeBase64(string Base64)
        {
            return Encoding.UTF8.GetString(Convert.FromBase64String(Base64));
        }

        /// <summary>
        /// Writes the text to the file, creating its folder; an existing file is replaced.
        /// </summary>
        internal static void GravarEmDisco(string Conteudo, string Caminho)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(Caminho));
            File.WriteAllText(Caminho, Conteudo, new UTF8Encoding(false));
        }
    }
}

using System;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using NFeManager.API.Controllers;
using NFeManager.API.Models;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Commom
{
    /// <summary>
    /// Helpers the services, the MF-e exchange and the DANFE share: digest text, CPF/CNPJ checks,
    /// accents, Base64, the SEFAZ addresses and the NFC-e QR-code content. The same class is reached
    /// as Controllers.Util and Utils.Util.
    /// </summary>
    public class Util
    {
        private static readonly Random Aleatorio = new Random();

        /// <summary>The digest bytes as the Base64 text the XML carries.</summary>
        public static string ToStringFromByteArrayNonAscii(byte[] valor) => Convert.ToBase64String(valor);

        public static byte[] ToByteArrayNonAsciiFromString(string valor) => Convert.FromBase64String(valor);

        /// <summary>Version of the application that writes verProc.</summary>
        public static string VersaoAplicativo() => Assembly.GetExecutingAssembly().GetName().Version.ToString();

        public static bool IsCpf(string cpf) => DigitosValidos(cpf, 11, new[] { 10, 9, 8, 7, 6, 5, 4, 3, 2 }, new[] { 11, 10, 9, 8, 7, 6, 5, 4, 3, 2 });

        public static bool IsCnpj(string cnpj) => DigitosValidos(cnpj, 14, new[] { 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2 }, new[] { 6, 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2 });

        private static bool DigitosValidos(string doc, int tamanho, int[] pesos1, int[] pesos2)
        {
            var num = doc.SomenteNumeros();
            if (num == null || num.Length != tamanho || num.Distinct().Count() == 1) return false;
            int Dv(int[] pesos)
            {
                int resto = pesos.Select((p, i) => p * (num[i] - '0')).Sum() % 11;
                return resto < 2 ? 0 : 11 - resto;
            }
            return Dv(pesos1) == num[tamanho - 2] - '0' && Dv(pesos2) == num[tamanho - 1] - '0';
        }

        public static string RemoverAcentos(string texto) => texto.RemoverAcentos();

        /// <summary>hashCSRT: SHA-1 of the CSRT followed by the access key.</summary>
        public static byte[] CalculoResponsavelTecnico(string CSRT, string chaveAcesso)
        {
            using (var sha1 = SHA1.Create())
                return sha1.ComputeHash(Encoding.UTF8.GetBytes(CSRT + chaveAcesso));
        }

        public static string EncodeBase64(string texto) => Convert.ToBase64String(Encoding.UTF8.GetBytes(texto));

        public static string DecodeBase64(string base64) => Encoding.UTF8.GetString(Convert.FromBase64String(base64));

        /// <summary>A six-digit session number for the MF-e integrator.</summary>
        public static int GerarNumeroAleatorio()
        {
            lock (Aleatorio) return Aleatorio.Next(100000, 1000000);
        }

        /// <summary>The state's NFC-e look-up address (Consulta) or QR-code address for the environment.</summary>
        public static string CapturarURLSefaz(enumCodigoUFs UF, enumTipoAmbientes Ambiente, enumURLSefazTipo Tipo, enumURLSefazVersao Versao)
        {
            return XmlController.getURL(((int)UF).ToString(), ((int)Ambiente).ToString(), ((int)Versao).ToString(), Tipo == enumURLSefazTipo.Consulta);
        }

        /// <summary>The QR-code content of an NFC-e: the state's address with the key, environment and hash (and, in contingency, day, total and digest).</summary>
        public static string CapturarConteudoQRCodeSefaz(ReqNotaFiscal nf, enumTipoAmbientes Ambiente, string ChaveAcesso, string DigestValue, enumURLSefazVersao Versao, bool Contingencia)
        {
            var total = nf.TotaisCalcularAutomaticamente ? nf.TotalCalculado : nf.Total;
            return XmlController.getQRCodeHash(((int)nf.emitente.UF).ToString(), ChaveAcesso, ((int)Ambiente).ToString(), nf.DataEmissao.ToString("yyyy-MM-ddTHH:mm:sszzz"),
                total.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe(2), total.ICMSTotal.ValorICMS.DecimalToStringNFeSafe(2), DigestValue, nf.CSC_Token, nf.CSC_Guid,
                nf.destinatario?.CPF_CNPJ_IDEstrangeiro.SomenteNumeros() ?? "", ((int)Versao).ToString(), Contingencia);
        }
    }

    public static class TextoExtensions
    {
        /// <summary>The text without accents (ç becomes c); null stays null.</summary>
        public static string RemoverAcentos(this string texto)
        {
            if (texto == null) return null;
            var decomposto = texto.Normalize(NormalizationForm.FormD);
            return new string(decomposto.Where(c => CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark).ToArray()).Normalize(NormalizationForm.FormC);
        }

        /// <summary>The first <paramref name="tamanho"/> characters; null stays null.</summary>
        public static string Left(this string texto, int tamanho) => texto == null || texto.Length <= tamanho ? texto : texto.Substring(0, tamanho);
    }
}

namespace NFeManager.Integracao.Controllers
{
    /// <summary>Commom.Util under the name the MF-e exchange, the services and the DANFE use.</summary>
    public class Util : Commom.Util { }

    public static class CertificadoExtensions
    {
        /// <summary>Whether the configured certificate can be loaded (the operations refuse to run without it).</summary>
        public static bool CertificadoExiste(this CertificadoController cert, NFeConfigModel config)
        {
            try { return cert.getCertificado(config.Certificado, config.CertificadoTipo, config.CertificadoSenha, true) != null; }
            catch (Exception) { return false; }
        }
    }
}

namespace NFeManager.Integracao.Utils
{
    /// <summary>Commom.Util under the name NFe_310 imports.</summary>
    public class Util : Commom.Util { }
}

namespace HoraCertaUtils
{
    /// <summary>The time events are stamped with.</summary>
    public static class HoraCerta
    {
        /// <summary>The machine's clock, in UTC when <paramref name="Utc"/> is set.</summary>
        public static DateTime CapturaHoraCerta(bool Utc) => Utc ? DateTime.UtcNow : DateTime.Now;
    }
}

namespace NFeManager.Integracao
{
    public static class BytesExtensions
    {
        /// <summary>Util.ToStringFromByteArrayNonAscii as an extension (NFe_310 calls it so).</summary>
        public static string ToStringFromByteArrayNonAscii(this byte[] valor) => Commom.Util.ToStringFromByteArrayNonAscii(valor);
    }
}

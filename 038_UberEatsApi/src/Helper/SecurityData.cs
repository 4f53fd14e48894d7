using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace UberEats.Api.Helper
{
    /// <summary>
    /// Opens the CPF that comes encrypted in an order (eater.cpf_tax_id): "key" is a random AES-256
    /// key wrapped with this store's RSA public key (OAEP), "ciphertext" is the 16-byte IV followed
    /// by the AES-CBC (PKCS7) encryption of the value, both in base64. The value is the CPF as a JSON
    /// string, so the caller strips its quotes.
    /// </summary>
    public static class SecurityData
    {
        public static string DecryptCpf(string key, string ciphertext, bool homologacao)
        {
            string chavePrivada = homologacao ? SecurityProcessKey.ChavePrivadaHomologacao : SecurityProcessKey.ChavePrivadaProducao;
            if (string.IsNullOrEmpty(chavePrivada))
                throw new InvalidOperationException("Chave privada de " + (homologacao ? "homologação" : "produção") + " não configurada (SecurityProcessKey).");

            byte[] chaveAes;
            using (var rsa = new RSACryptoServiceProvider())
            {
                rsa.FromXmlString(chavePrivada);
                chaveAes = rsa.Decrypt(Convert.FromBase64String(key), true);
            }

            byte[] dados = Convert.FromBase64String(ciphertext);
            using (var aes = Aes.Create())
            {
                aes.Key = chaveAes;
                aes.IV = SubArray(dados, 0, 16);
                using (var decifrador = aes.CreateDecryptor())
                {
                    byte[] texto = decifrador.TransformFinalBlock(dados, 16, dados.Length - 16);
                    return Encoding.UTF8.GetString(texto);
                }
            }
        }

        private static byte[] SubArray(byte[] origem, int inicio, int tamanho)
        {
            byte[] destino = new byte[tamanho];
            Array.Copy(origem, inicio, destino, 0, tamanho);
            return destino;
        }
    }
}

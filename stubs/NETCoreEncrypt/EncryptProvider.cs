// Stand-in for the NETCore.Encrypt package, which no registry here serves: only the members that
// 027_AlsaRex (Utils.Extensions) calls. Real AES-256 (CBC, PKCS7): the key is the UTF-8 bytes of a
// 32-character text, each encryption takes a fresh random IV that goes in front of the cipher text,
// and the whole is given as Base64.
using System;
using System.Security.Cryptography;
using System.Text;

namespace NETCore.Encrypt
{
    public static class EncryptProvider
    {
        public static string AESEncrypt(string data, string key)
        {
            using (var aes = NovoAes(key))
            {
                aes.GenerateIV();
                byte[] texto = Encoding.UTF8.GetBytes(data);
                using (var enc = aes.CreateEncryptor())
                {
                    byte[] cifra = enc.TransformFinalBlock(texto, 0, texto.Length);
                    byte[] saida = new byte[aes.IV.Length + cifra.Length];
                    Buffer.BlockCopy(aes.IV, 0, saida, 0, aes.IV.Length);
                    Buffer.BlockCopy(cifra, 0, saida, aes.IV.Length, cifra.Length);
                    return Convert.ToBase64String(saida);
                }
            }
        }

        public static string AESDecrypt(string data, string key)
        {
            byte[] entrada = Convert.FromBase64String(data);
            using (var aes = NovoAes(key))
            {
                byte[] iv = new byte[aes.BlockSize / 8];
                if (entrada.Length <= iv.Length)
                {
                    throw new CryptographicException("Texto cifrado curto demais.");
                }
                Buffer.BlockCopy(entrada, 0, iv, 0, iv.Length);
                aes.IV = iv;
                using (var dec = aes.CreateDecryptor())
                {
                    byte[] texto = dec.TransformFinalBlock(entrada, iv.Length, entrada.Length - iv.Length);
                    return Encoding.UTF8.GetString(texto);
                }
            }
        }

        private static Aes NovoAes(string key)
        {
            var aes = Aes.Create();
            aes.Mode = CipherMode.CBC;
            aes.Padding = PaddingMode.PKCS7;
            aes.Key = Encoding.UTF8.GetBytes(key);
            return aes;
        }
    }
}

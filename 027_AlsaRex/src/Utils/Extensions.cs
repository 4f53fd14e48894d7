/*
 * Provides symmetric AES encryption of strings through NETCore.Encrypt, deriving a fixed
 * 32-character key from any given key.
 */
using NETCore.Encrypt;
using System;
using System.Linq;

namespace AlsaRex.Utils
{
    internal static class Extensions
    {
        internal static string EncryptText(this string source, string key)
        {
            // A null or empty text or key returns an empty string without calling AES.
            if (string.IsNullOrEmpty(source) || string.IsNullOrEmpty(key))
            {
                return "";
            }
            // The key is cut to its first 32 characters and left-padded with '0' to 32, so "abc"
            // becomes 29 zeros then "abc". DecryptText derives it the same way.
            var chave = key.Substring(0, Math.Min(key.Length, 32)).PadLeft(32, '0');
            return EncryptProvider.AESEncrypt(source, chave);

        }

        internal static string DecryptText(this string source, string key)
        {
            if (string.IsNullOrEmpty(source) || string.IsNullOrEmpty(key))
            {
                return "";
            }
            var chave = key.Substring(0, Math.Min(key.Length, 32)).PadLeft(32, '0');
            return EncryptProvider.AESDecrypt(source, chave);

        }
    }
}

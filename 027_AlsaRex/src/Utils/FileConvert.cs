/*
 * Converts certificates between Base64 text and PFX files, validating the password before writing
 * anything to disk.
 */
using System;
using System.IO;

namespace AlsaRex.Utils
{
    internal static class FileConvert
    {
        internal static string Base64ToFile(string fileBase64, string password, string fileSaveLocation)
        {
            try
            {

                var storeflags = System.Security.Cryptography.X509Certificates.X509KeyStorageFlags.Exportable;
                // Loading the decoded bytes with the password validates both, and this throws
                // before any file is written.
                var cert = new System.Security.Cryptography.X509Certificates.X509Certificate2(Convert.FromBase64String(fileBase64), password, storeflags);
                // The certificate is re-exported as a PFX protected by the same password, and
                // WriteAllBytes then overwrites any existing file at the path.
                Byte[] pfx = cert.Export(System.Security.Cryptography.X509Certificates.X509ContentType.Pfx, password);

                System.IO.File.WriteAllBytes(fileSaveLocation, pfx);

                return fileSaveLocation;

            }
            catch (Exception ex)
            {
                // Any decoding, password or I/O failure is rewrapped with only its message kept.
                throw new Exception(ex.Message);
            }

        }

        internal static string FileToBase64(string fileCertificateLocal)
        {
            try
            {
                // The whole file is read into memory and encoded, matching the form Base64ToFile
                // accepts.
                return Convert.ToBase64String(File.ReadAllBytes(fileCertificateLocal));
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }
    }
}

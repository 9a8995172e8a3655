/*
 * Turns text into Base64 cipher text and back. Both directions build the cipher through
 * CreateRijndael, which derives the same key and IV from the pass phrase and fixed salt, so text
 * decrypts only with the phrase it was encrypted with.
 */
using System;
using System.Security.Cryptography;
using System.Text;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Symmetric encryption of text with a pass phrase: AES (Rijndael with 128-bit blocks), key
    /// and IV derived from the pass phrase, UTF-8 text in, Base64 out.
    /// </summary>
    public static class RijndaelManagedEncryption
    {
        /// <summary>
        /// Shared by both directions; changing it makes existing cipher text unreadable.
        /// </summary>
        private static readonly byte[] Salt = Encoding.ASCII.GetBytes("Sage.UK.ZALVADOR.S50.Migration");

        private const int Iterations = 1000;

        public static string EncryptRijndael(string text, string passPhrase)
        {
            using (var rijndael = CreateRijndael(passPhrase))
            using (var encryptor = rijndael.CreateEncryptor())
            {
                var plain = Encoding.UTF8.GetBytes(text);
                // With PKCS7 padding, "Hello" (5 bytes) becomes one 16-byte block, which is 24
                // Base64 characters.
                return Convert.ToBase64String(encryptor.TransformFinalBlock(plain, 0, plain.Length));
            }
        }

        public static string DecryptRijndael(string cipherText, string passPhrase)
        {
            using (var rijndael = CreateRijndael(passPhrase))
            using (var decryptor = rijndael.CreateDecryptor())
            {
                var cipher = Convert.FromBase64String(cipherText);
                // A wrong pass phrase usually fails here with a padding CryptographicException;
                // bad Base64 fails above with a FormatException.
                return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipher, 0, cipher.Length));
            }
        }

        private static RijndaelManaged CreateRijndael(string passPhrase)
        {
            using (var keyBytes = new Rfc2898DeriveBytes(passPhrase, Salt, Iterations))
            {
                var rijndael = new RijndaelManaged { KeySize = 256, BlockSize = 128, Mode = CipherMode.CBC, Padding = PaddingMode.PKCS7 };
                // Order matters: GetBytes continues one derived stream, so the key is its first 32
                // bytes and the IV the next 16.
                rijndael.Key = keyBytes.GetBytes(32);
                rijndael.IV = keyBytes.GetBytes(16);
                return rijndael;
            }
        }
    }
}

using System;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using Jose;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Class for implementing encryption perations.
    /// </summary>
    public sealed class Encryptor : IEncryptor
    {
        /// <summary>
        /// Comparison is case-insensitive because the setting is lowered before the switch.
        /// </summary>
        private const string DEVELOPMENT = "development";
        private const string PRE_PRODUCTION = "preprod";

        /// <summary>
        /// Selects the correct public key to use based on the deployed environment.
        /// </summary>
        private string KeyName
        {
            get 
            { 
                // A missing setting becomes empty and falls to the production key, as does any
                // value that is neither constant.
                switch ((ApplicationConfig.GetStringSetting("Environment") ?? string.Empty).ToLower())
                {
                    case DEVELOPMENT:
                        return "Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Keys.PublicKeyDev.xml";
                    case PRE_PRODUCTION:
                        return "Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Keys.PublicKeyPreProd.xml";
                    default: // Production
                        return "Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Keys.PublicKeyProd.xml";
                }
            }
        }

        /// <summary>
        /// Encrypt the specified string.
        /// </summary>
        /// <param name="plainString">String to be encrypted.</param>
        /// <returns>Encrypted string.</returns>
        public string Encrypt(string plainString)
        {
            // The key is read from the embedded resource on every call. An unknown resource name
            // yields a null stream, which makes the StreamReader throw.
            string publicKey = null;
            
            // Load public key.
            using (Stream stream = typeof(Encryptor).Assembly.GetManifestResourceStream(KeyName))
            using (StreamReader reader = new StreamReader(stream))
                publicKey = reader.ReadToEnd();

            RSACryptoServiceProvider cryptoServiceProvider = new RSACryptoServiceProvider();
            // Only public key XML is loaded, so this can encrypt but never decrypt. JWT.Encode
            // deflates the text, encrypts it with A256CBC-HS512 and wraps the content key with
            // RSA-OAEP, producing a compact JWE string.
            cryptoServiceProvider.FromXmlString(publicKey);

            // Encode
            return Jose.JWT.Encode(plainString, cryptoServiceProvider, JweAlgorithm.RSA_OAEP, JweEncryption.A256CBC_HS512, JweCompression.DEF);
        }
    }
}

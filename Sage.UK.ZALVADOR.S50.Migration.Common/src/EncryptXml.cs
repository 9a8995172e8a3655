using System;
using System.Globalization;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class EncryptXml
	{
		public void EncryptSingleElement(XmlDocument xmlDoc, string elementName, string keyContainerName)
		{
			Encrypt(xmlDoc, elementName, "EncryptedElement1", keyContainerName, "rsaKey");
		}

// Encrypt the specified element in place.

// elementName, the name of element to encrypt.
//
// encryptionElementID, the ID to give tothe new
// System.Security.Cryptography.Xml.EncryptedData
// element.
//
// keyContainerName, the name of the key container
// in the machine store to use to rerieve key material.
		public void Encrypt(XmlDocument xmlDoc, string elementName, string encryptionElementId, string keyContainerName, string keyName)
		{
			// Check the arguments.
			if (xmlDoc == null)
				throw new ArgumentNullException("xmlDoc");
			if (elementName == null)
				throw new ArgumentNullException("elementName");
			if (encryptionElementId == null)
				throw new ArgumentNullException("encryptionElementId");
			if (keyContainerName == null)
				throw new ArgumentNullException("keyContainerName");
			if (keyName == null)
				throw new ArgumentNullException("keyName");

			// Initialize an RSACryptoServiceProvider objec.
			RSACryptoServiceProvider rsaKey = new RSACryptoServiceProvider(new CspParameters { KeyContainerName = keyContainerName });

			try
			{
				// Find the specified element in the XmlDocument
				// object and create a new XmlElemnt object.
				XmlElement elementToEncrypt = xmlDoc.GetElementsByTagName(elementName)[0] as XmlElement;

				// Throw an XmlException if the element was not found.
				if (elementToEncrypt == null)
				{
					throw new XmlException("The specified element was not found");
				}

				RijndaelManaged sessionKey = null;

				try
				{
					// Create a new instance of the RijndaelManaged
					// class.  This generates a new key and initialization
					// vector (IV).
					sessionKey = new RijndaelManaged { KeySize = 256 };

					// Encrypt the element with the session key.
					EncryptedXml eXml = new EncryptedXml();

					byte[] encryptedElement = eXml.EncryptData(elementToEncrypt, sessionKey, false);


					// Create an EncryptedData object and populate it.
					EncryptedData edElement = new EncryptedData
					{
						Type = EncryptedXml.XmlEncElementUrl,
						Id = elementName,
						// Create an EncryptionMethod element so that the
						// receiver knows which algorithm to use for decryption.

						EncryptionMethod = new EncryptionMethod(EncryptedXml.XmlEncAES256Url)
					};

					// Encrypt the session key and add it to an EncryptedKey element.
					EncryptedKey ek = new EncryptedKey();

					byte[] encryptedKey = EncryptedXml.EncryptKey(sessionKey.Key, rsaKey, false);

					ek.CipherData = new CipherData(encryptedKey);

					ek.EncryptionMethod = new EncryptionMethod(EncryptedXml.XmlEncRSA15Url);

					// Encrypt the exported RSA key
					var xmlDocument = new XmlDocument();
					var encryptElement = xmlDocument.CreateElement("EncryptionProperty",EncryptedXml.XmlEncNamespaceUrl);

					encryptElement.InnerText = RijndaelManagedEncryption.EncryptRijndael(Convert.ToBase64String(rsaKey.ExportCspBlob(true)), "<RIJNDAEL_KEY_PLACEHOLDER>");

					var appl = new EncryptionProperty(encryptElement);

					ek.AddProperty(appl);

					// Create a new DataReference element
					// for the KeyInfo element.  This optional
					// element specifies which EncryptedData
					// uses this key.  An XML document can have
					// multiple EncryptedData elements that use
					// different keys.

					var dRef = new DataReference { Uri = "#" + encryptionElementId };
					//Now add the Data Reference
					ek.AddReference(dRef);

					//add the key to the Keyinfo of the EncryptedData block
					edElement.KeyInfo.AddClause(new KeyInfoEncryptedKey(ek));

					// Set the KeyInfo element to specify the
					// name of the RSA key.
					var kin = new KeyInfoName { Value = keyName };

					ek.KeyInfo.AddClause(kin);

					// Populate the CipherValue fields with the encrypted data.
					edElement.CipherData.CipherValue = encryptedElement;
					// Replace the element from the original XmlDocument
					// object with the EncryptedData element.
					EncryptedXml.ReplaceElement(elementToEncrypt, edElement, false);


				}
				catch (Exception ex)
				{
					Status.Error(StatusArea.Exporter, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1203),
										   this), ex, 1203);
					throw;
				}
				finally
				{
					// Clear the RijndaelManaged object.
					if (sessionKey != null)
						sessionKey.Clear();
				}
			}
			catch (Exception ex)	
			{
				Status.Error(StatusArea.Exporter, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1203),
										this), ex, 1203);
				throw;
			}
			finally
			{
				// Clear the RSA key.
				rsaKey.Clear();
			}
		}

// Decrypt the passed Xml document, using  the
// keyContainerName CSP parameters object to
// retrieve the key.
		public void Decrypt(XmlDocument xmlDoc, string keyContainerName, string keyName)
		{
			// Check the arguments.
			if (xmlDoc == null) throw new ArgumentNullException("xmlDoc");
			if (keyContainerName == null) throw new ArgumentNullException("keyContainerName");
			if (keyName == null) throw new ArgumentNullException("keyName");
            
			// Create a new RSACryptoServiceProvder using 
			// the key from the container.
			RSACryptoServiceProvider rsaKey = new RSACryptoServiceProvider(new CspParameters { KeyContainerName = keyContainerName });

			var rijndaelEncryptedRsaKey = xmlDoc.GetElementsByTagName("EncryptionProperty")[0].InnerText;
			var decryptedRsaKey = RijndaelManagedEncryption.DecryptRijndael(rijndaelEncryptedRsaKey, "<RIJNDAEL_KEY_PLACEHOLDER>");
			rsaKey.ImportCspBlob(Convert.FromBase64String(decryptedRsaKey));
						
			// Create a new EncryptedXml object.
			try
			{
				EncryptedXml exml = new EncryptedXml(xmlDoc);
				exml.AddKeyNameMapping(keyName, rsaKey);

				exml.DecryptDocument();
			}
			finally
			{
				// Clear the RSA key.
				rsaKey.Clear();
			}
		}

		public string getHashSha256(string text)
		{
			byte[] bytes = Encoding.UTF8.GetBytes(text);
			SHA256Managed hashstring = new SHA256Managed();
			var first = hashstring.ComputeHash(bytes);

			return first.Aggregate(string.Empty, (current, x) => current + string.Format("{0:x2}", x));
		}
	}
}

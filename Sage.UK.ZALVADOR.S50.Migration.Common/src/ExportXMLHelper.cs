/*
 * Builds the company migration XML in memory and saves it, optionally compressing and encrypting
 * the CompanyMigration section, and reads such files back. Callers write through Writer between
 * WriteHeader and WriteFooter, then call SaveContent, which parses the buffered text and passes it
 * to EncryptAndSaveXDocContent. LoadContent picks a decoding path from the file's schema version
 * and the encryption setting, and keeps the file's ExportSummary in SummaryElement for
 * LoadEntireDocument and later saves. The encryption and decryption keys are both hashed from the
 * ExportSummary text, so the summary stays unencrypted beside the encrypted section.
 */
using System;
using System.Globalization;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using System.Security.Cryptography.Xml;
using System.Threading;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Class to support building XML documents from existing data.
	/// </summary>
	public class ExportXMLHelper : IDisposable
	{
		const string XML_MIGRATION_SCHEMA_VERSION_NAME = "MigrationSchemaVersion";
		/// <summary>
		/// WriteHeader writes this value, and LoadEntireDocument writes the matching literal 4.0
		/// itself.
		/// </summary>
		const double XML_MIGRATION_SCHEMA_VERSION_VALUE = 4.0;

		/// <summary>
		/// Builder wrapped by our xml writer.
		/// </summary>
		private StringBuilder _builder = new StringBuilder();

		/// <summary>
		/// Exposed property available to Exporter instances.
		/// </summary>
		public IExportWriter Writer
		{
			get { return _writer; }
		}

		/// <summary>
		/// Set on every Dispose call, whatever the disposing argument is.
		/// </summary>
		private bool _disposed;

		/// <summary>
		/// Set/Select whether we wish to encrypt the XML when writing the root element. Has to be called before Write method
		/// </summary>
		private bool EncryptContent
		{
			get;
			set;
		}

		/// <summary>
		/// Holds the ExportSummary element from the last LoadContent call, and is null before that
		/// call or when the file had none. LoadEntireDocument appends it, and the encrypted save
		/// path uses it for the key when the document lacks its own summary.
		/// </summary>
		private XElement SummaryElement
		{
			get;
			set;
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		protected virtual void Dispose(bool disposing)
		{

			if (!_disposed)
			{
				if (disposing)
				{
					// After disposal Writer returns null, and WriteMigrationSummary then writes
					// nothing.
					_writer = null;
					_builder = null;
				}
			}
			_disposed = true;

		}

		public ExportXMLHelper()
		{
			// The writer exists from construction, so Writer can be handed to exporters at once.
			// Encryption follows the application setting until UseEncryption overrides it.
			CreateWriter();
			EncryptContent = ApplicationConfig.EncryptXML();
		}

        public bool UseEncryption
        {
            // This must be set before SaveContent, SaveEntireDocument or LoadContent, because each
            // reads the flag when it runs.
            set { EncryptContent = value; }
        }

        private IExportWriter _writer;

		#region Properties

		/// <summary>
		/// Writes the document header and opens the company migration section.
		/// </summary>
		public void WriteHeader()
		{
			// write out the document header
			_writer.BeginDocument();
			_writer.BeginSection("CompanyInfo");
            // The format {0:.0} gives one digit after the current culture's decimal separator.
            _writer.WriteKeyValuePair(XML_MIGRATION_SCHEMA_VERSION_NAME, string.Format("{0:.0}", XML_MIGRATION_SCHEMA_VERSION_VALUE));
			// CompanyMigration stays open, so everything exporters write through Writer lands
			// inside it until WriteFooter closes it.
			_writer.BeginSection("CompanyMigration");
		}

		/// <summary>
		/// Used to place a footer summary on the end of an XML document.
		/// </summary>
		public void WriteFooter(IExportPlugin exportPlugin)
		{
			// write out the document footer
			_writer.EndSection("CompanyMigration");
			// The summary is written after CompanyMigration closes, making it a sibling under
			// CompanyInfo. That is the /CompanyInfo/ExportSummary path the save and load code look
			// up.
			WriteMigrationSummary(exportPlugin);
			_writer.EndSection("CompanyInfo");
		    // Flushing pushes any pending output into _builder, which SaveContent later parses.
		    _writer.Flush();
			_writer.EndDocument();
		}

		private void CreateWriter()
		{
			XmlWriterSettings settings = new XmlWriterSettings();
			settings.Indent = true;

			_builder = new StringBuilder();
			// All output goes to _builder in memory, and nothing reaches disk until SaveContent.
			XmlWriter xmlWriter = XmlWriter.Create(_builder, settings);

			// now wrap it in our internal class
			_writer = new Sage.UK.ZALVADOR.S50.Migration.Common.XMLExportWriter(xmlWriter);
		}

		/// <summary>
		/// Assists by adding extra data on a migrations statistics to
		/// an XML file.
		/// </summary>
		private void WriteMigrationSummary(IExportPlugin exportPlugin)
		{
			if (_writer == null)
				return;

			// A non-empty BackupFile wins, while a null or empty one falls back to DatabasePath.
			var path = String.IsNullOrEmpty(exportPlugin.BackupFile) ? exportPlugin.DatabasePath : exportPlugin.BackupFile;

			_writer.BeginSection("ExportSummary");
			_writer.WriteKeyValuePair("CompanyName", exportPlugin.CompanyName);
			_writer.WriteKeyValuePair("CompanyVer", exportPlugin.CompanyVer);
			_writer.WriteKeyValuePair("CompanyGUID", exportPlugin.CompanyGUID);
			_writer.WriteKeyValuePair("CompanyDataPath", path);
            
			// A null IsIrish is written as No.
			_writer.WriteKeyValuePair("CompanyIsIrish", SageMigration.IsIrish.GetValueOrDefault() ? "Yes" : "No");
			_writer.WriteKeyValuePair("ExporterType", exportPlugin.PluginName);
			// The invariant culture keeps this day/month/year, 24-hour text the same on every
			// machine.
			_writer.WriteKeyValuePair("ExporterDateTime", string.Format(CultureInfo.InvariantCulture, "{0:dd/MM/yyyy, HH:mm}", DateTime.Now));
			_writer.WriteKeyValuePair("SoftwareRef", exportPlugin.SoftwareRef);
			_writer.WriteKeyValuePair("AssemblyBuildNumber", exportPlugin.AssemblyBuildNumber);
			// For example, a value of 250 is written as "250MB".
			_writer.WriteKeyValuePair("EstReqDiskSpace", string.Format(CultureInfo.InvariantCulture,"{0}MB", SageMigration.EstmatedDiskSpaceRequired));
			_writer.WriteKeyValuePair("CustomersExported", MigratedEntityCache.MigratedCustomerCount.ToStr());
			_writer.WriteKeyValuePair("SuppliersExported", MigratedEntityCache.MigratedSupplierCount.ToStr());
			_writer.WriteKeyValuePair("NominalAccountsExported", MigratedEntityCache.MigratedNominalCount.ToStr());
			_writer.WriteKeyValuePair("ProductsExported", MigratedEntityCache.MigratedProductCount.ToStr());
			_writer.WriteKeyValuePair("BankAccountsExported", MigratedEntityCache.MigratedBankCount.ToStr());
			_writer.WriteKeyValuePair("CustomerDelAddrExported", MigratedEntityCache.MigratedCustAdd.Count.ToStr());
			_writer.WriteKeyValuePair("SupplierDelAddrExported", MigratedEntityCache.MigratedSupplierAddrCount.ToStr());
			_writer.EndSection("ExportSummary");
		}

		#endregion

		/// <summary>
		/// Used when an entire document is read in, and it needs to be saved.
		/// </summary>
		public bool SaveEntireDocument(string outputXmlFileName, XmlDocument xmlDoc)
		{
			// Parsing InnerXml gives an XDocument separate from xmlDoc, so the RemoveNodes in
			// EncryptAndSaveXDocContent leaves the caller's document intact.
			XDocument xDoc = XDocument.Parse(xmlDoc.InnerXml);
			return EncryptAndSaveXDocContent(outputXmlFileName, xDoc);
		}

        private XmlDocumentFragment Fragment(XmlDocument doc ,string fragment)
	    {
            XmlDocumentFragment xmlDocumentFragment = doc.CreateDocumentFragment();
            // Setting InnerXml parses the string as children of a fragment owned by doc, so the
            // fragment can be appended to doc.
            xmlDocumentFragment.InnerXml = fragment;
            return xmlDocumentFragment;
	    }

		public bool SaveContent(string outputXmlFileName)
		{
			Profiling.Begin("EncryptCompanyInfo");
			// Any earlier file is removed first, so a failed save does not leave an old file in
			// place.
			if (File.Exists(outputXmlFileName))
			{
				File.Delete(outputXmlFileName);
			}

			try
			{
				// A parse failure is caught below, reported as message 1202, and returns false.
				var document = XDocument.Parse(_builder.ToString());
				return EncryptAndSaveXDocContent(outputXmlFileName, document);
			}
			catch (Exception ex)
			{
				Status.Error(StatusArea.Exporter,
							String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1202), this,
												   outputXmlFileName), ex, 1202);
				return false;
			}
		}

		private bool EncryptAndSaveXDocContent(string outputXmlFileName, XDocument xDoc)
		{
			const int ONE_SECOND = 1000;

			try
			{
				if (EncryptContent)
				{
					if (xDoc.Root != null)
					{
						Status.Update(98, ResourceUtil.GetString("Progress_Encryption"));
						Thread.Sleep(ONE_SECOND);

						// CompanyMigration is looked for under the root first, then as the root
						// itself. If both are missing, nothing is saved and the method returns
						// false.
						var companyData = xDoc.Root.Element("CompanyMigration");
                        if (companyData == null)
                        {
                            companyData = xDoc.Element("CompanyMigration");

                            if (companyData == null)
						    return false;
                        }

						// Compression rewrites the element's content in place before the
						// conversion, so the encrypted payload is the compressed form.
						CompressXml.CompressElementContent(companyData);

						var xmlDoc = xDoc.ToXmlDocument();

						var exportSummaryNode = xmlDoc.SelectSingleNode("/CompanyInfo/ExportSummary");

						// A document without its own summary falls back to SummaryElement from an
						// earlier LoadContent. If that element has no children, the method returns
						// false.
						if (exportSummaryNode == null)
						{
							if (SummaryElement.HasElements)
							{
								var xmlSummary = new XmlDocument();
								xmlSummary.LoadXml(SummaryElement.ToString());
								exportSummaryNode = xmlSummary.FirstChild;
							}
							else
							{
								return false;
							}
						}

						EncryptXml xmlEncryption = new EncryptXml();

						// The key is the SHA-256 hash from getHashSha256 of the summary text after
						// its first eight characters. DecryptCompanyInfoRSA derives the key the
						// same way, so the summary must reach the reader unchanged.
						string keyValue = xmlEncryption.getHashSha256(exportSummaryNode.InnerText.Substring(8));

						xmlEncryption.EncryptSingleElement(xmlDoc, "CompanyMigration", keyValue);

						xmlDoc.Save(outputXmlFileName);
						// Converting back makes the common save below write the encrypted
						// document.
						xDoc = xmlDoc.ToXDocument();
					}
				}

				// Unencrypted documents, and encrypted ones with no root, come straight here.
				Status.Update(99, ResourceUtil.GetString("Progress_SaveFile"));
				xDoc.Save(outputXmlFileName);
				return true;
			}
			catch (Exception ex)
			{
				Status.Error(StatusArea.Exporter,
							 String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1204), this,
										   outputXmlFileName), ex, 1204);
				// A partly written file is removed so a failed save does not leave output behind.
				if (File.Exists(outputXmlFileName))
					File.Delete(outputXmlFileName);

				return false;
			}
			finally
			{
				// RemoveNodes empties the XDocument whatever the outcome, so it cannot be reused
				// after this call.
				xDoc.RemoveNodes();
				Profiling.End("EncryptCompanyInfo");
			}
		}

		/// <summary>
		/// Loads the content of the passed in file and wraps it with the schema version
		/// and the export summary.
		/// </summary>
		public XmlDocument LoadEntireDocument(string outputXmlFileName)
		{
			var xmlDoc = new XmlDocument();

            var rootElement = xmlDoc.CreateElement("CompanyInfo");
            
            xmlDoc.AppendChild(rootElement);

		    if (xmlDoc.DocumentElement != null)
		    {
				xmlDoc.DocumentElement.AppendChild(Fragment(xmlDoc, "<MigrationSchemaVersion>4.0</MigrationSchemaVersion>"));
                // LoadContent runs here, before SummaryElement is read on the next line, because
                // it is what sets that property.
                xmlDoc.DocumentElement.AppendChild(Fragment(xmlDoc,LoadContent(outputXmlFileName).OuterXml));
		        xmlDoc.DocumentElement.AppendChild(Fragment(xmlDoc,SummaryElement.ToString()));
		    }
		    return xmlDoc;
		}

		/// <summary>
		/// Loads the XML doc from the passed in file and decrypts the CompanyMigration
		/// element if encryption is currently enabled.
		/// </summary>
		public XmlDocument LoadContent(string outputXmlFileName)
		{
			
			Profiling.Begin("DecryptCompanyInfo");
            
			XmlDocument xmlDoc = new XmlDocument();
			// This load sits outside the try, so a missing or malformed file throws to the caller.
			var xDoc = XDocument.Load(outputXmlFileName);

			//we do not have a root element, try old-style encryption
			if (xDoc.Root == null)
			{
				return DecryptCompanyInfoRSA(outputXmlFileName);
			}

			var companyMigration = xDoc.Root.Element("CompanyMigration");
			var exportSummary = xDoc.Root.Element("ExportSummary");

            // Stored before decoding so LoadEntireDocument and later saves can use it. It is null
            // when the file has no ExportSummary.
            SummaryElement = exportSummary;

		    try
            {
                // We check if we have actually enabled encryption, or we have old-style encryption
                // First check if we need to decrypt
                
                decimal schemaVersion = SageMigration.MigrationSchemaVersion(xDoc);

                // Without encryption, or below version 2, the section is plain XML. Version 2 is
                // only decrypted, and version 3 is only decompressed. Any other version, such as
                // the 4.0 this class writes, is decrypted and then decompressed, the reverse of
                // the save path's compress-then-encrypt order.
                if (!EncryptContent || schemaVersion < 2)
                {
                    if (companyMigration == null)
                    {
                        //we dont have company migration node yet, try old-style encryption
                        return DecryptCompanyInfoRSA(outputXmlFileName);
                    }

                    xmlDoc.LoadXml(companyMigration.ToString());
                }
                else
                {
                    if (schemaVersion == 2)
                        return DecryptCompanyInfoRSA(outputXmlFileName);
                    
                    if (schemaVersion == 3)
                    {
                        xmlDoc.LoadXml(CompressXml.DecompressElementContent(companyMigration));
                    }
                    else
                    {
                        xmlDoc = DecryptCompanyInfoRSA(outputXmlFileName);
                        // After decryption the document's root is CompanyMigration, and its inner
                        // XML holds the compressed text.
                        xmlDoc.LoadXml(CompressXml.DecompressElementContent(xmlDoc.DocumentElement.InnerXml));
                    }
                }

                return xmlDoc;
            }
            catch (Exception ex)
            {
                Status.Error(StatusArea.Exporter,
                    String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1201), this,
                        outputXmlFileName), ex, 1201);
                // Failures are reported as message 1201 and return null, so callers must check the
                // result.
                return null;
            }
			finally
			{
				// Emptying xDoc here is harmless because xmlDoc was loaded from string copies, not
				// linked nodes.
				xDoc.RemoveNodes();
				Profiling.End("DecryptCompanyInfo");
			}
		}

		internal static XmlDocument XmlDocumentFromString(string xmlFragment)
		{
			var xmlDoc = new XmlDocument();

			// DTDs are refused, entity expansion is capped at 1024 characters, and no resolver
			// fetches external resources.
			var settings = new XmlReaderSettings
						   {
							   DtdProcessing = DtdProcessing.Prohibit,
							   MaxCharactersFromEntities = 1024,
							   XmlResolver = null
						   };

			using (StringReader sreader = new StringReader(xmlFragment))
			{
				using (XmlReader xreader = XmlReader.Create(sreader, settings))
				{
					xmlDoc.PreserveWhitespace = true;
					xmlDoc.Load(xreader);
				}
			}

			return xmlDoc;
		}

		/// <summary>
		/// Should we have pulled a Sage 50 generated index file, decrypt the CompanyMigration
		/// element and return its guts back to the user.
		/// </summary>
		private XmlDocument DecryptCompanyInfoRSA(string outputXmlFileName)
		{
			var settings = new XmlReaderSettings
			{
				DtdProcessing = DtdProcessing.Prohibit,
				MaxCharactersFromEntities = 1024,
				XmlResolver = null
			};

			var xmlDoc = new XmlDocument();
			xmlDoc.PreserveWhitespace = true;
			xmlDoc.XmlResolver = null;
			// The file is read with the same DTD and resolver limits as XmlDocumentFromString.
			using (var textReader = new XmlTextReader(outputXmlFileName) { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })
			using (XmlReader reader = XmlReader.Create(textReader, settings))
			{
				xmlDoc.Load(reader);
			}
			
            XmlNode exportSummaryNode;

			// Without encryption an existing CompanyMigration is returned as it is. If the element
			// is missing, the code goes on to the decryption path.
			if (!EncryptContent)
			{
				var compNode = xmlDoc.SelectSingleNode("/CompanyInfo/CompanyMigration");
				if (compNode != null)
				{
					return XmlDocumentFromString(compNode.OuterXml);
				}
			}

            // The summary supplies the key text, so a file without one cannot be decrypted and
            // gives null.
            exportSummaryNode = xmlDoc.SelectSingleNode("/CompanyInfo/ExportSummary");

            if (exportSummaryNode == null)
            {
                return null;
            }

			EncryptXml xmlEncryption = new EncryptXml();

			string keyValue = xmlEncryption.getHashSha256(exportSummaryNode.InnerText.Substring(8));

			try
			{
				// Decryption changes xmlDoc in place. Any failure is reported as message 1201 and
				// returns null.
				xmlEncryption.Decrypt(xmlDoc, keyValue, "rsaKey");
			}
			catch(System.Exception ex)
			{
				Status.Error(StatusArea.Exporter,
							String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1201), this,
							outputXmlFileName), ex, 1201);
				return null;
			}

			var node = xmlDoc.SelectSingleNode("/CompanyInfo/CompanyMigration");

			if (node == null)
				return null;

			// The caller gets a new document whose root is CompanyMigration, separate from the
			// document read from the file.
			return XmlDocumentFromString(node.OuterXml);
		}
	}
}

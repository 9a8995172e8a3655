/*
 * Writes export output through a caller-supplied XmlWriter, passing objects to their own ToXml and
 * mapping sections to XML elements. BeginSection and EndSection must be paired because EndSection
 * ignores its argument and closes whichever element is open. The StreamWriter overloads bypass the
 * shared writer.
 */
using System.IO;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common {
	public class XMLExportWriter : IExportWriter {
        public XmlWriter Writer { get; set; }
		public XMLExportWriter(XmlWriter writer) {
		    Writer = writer;
		}
		
		public bool Write(ExpBase obj) {
			if (obj != null) {
	        	obj.ToXml(Writer);
			}
	        // The result is true even when obj is null and nothing is written.
	        return true;
		}

        public void BeginSection(string header)
        {
            Writer.WriteStartElement(header);
        }

        public void EndSection(string footer)
        {
            Writer.WriteEndElement();
        }

        public void Flush()
        {
            Writer.Flush();
        }

        public void Close()
        {
            Writer.Close();
        }

		public bool Write(string text) {
            Writer.WriteString(text);
	        return true;
		}

		public bool Write(string text, StreamWriter stream) {
            stream.Write(text);
	        return true;
		}

		public bool Write(ExpBase obj, StreamWriter stream) {
			if (obj != null) {
				// Fragment conformance lets the object write elements without a document
				// declaration or root. CloseOutput false keeps the caller's stream open when this
				// inner writer is disposed.
				using (var writer = XmlWriter.Create(stream, new XmlWriterSettings { ConformanceLevel = ConformanceLevel.Fragment, CloseOutput = false })) {
					obj.ToXml(writer);
				}
			}
	        return true;
		}

        public void WriteKeyValuePair(string key, string value)
        {
            Writer.WriteElementString(key, value);
        }

        public void BeginDocument()
        {
            Writer.WriteStartDocument();
        }

        public void EndDocument()
        {
            Writer.WriteEndDocument();
        }
	}
}

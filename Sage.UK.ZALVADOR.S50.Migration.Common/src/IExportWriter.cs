/*
 * Export writer contract over a settable XmlWriter, with paired begin and end calls for the
 * document and for sections, and Write overloads for text or ExpBase objects that can optionally
 * target a StreamWriter.
 */
using System.IO;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IExportWriter
        {
        XmlWriter Writer { get; set; }
        void BeginDocument();
        void EndDocument();
        void BeginSection(string header);
        void EndSection(string footer);
        bool Write(string text);
        bool Write(string text, StreamWriter stream);
        bool Write(ExpBase obj);
        bool Write(ExpBase obj, StreamWriter stream);
        /// <summary>
        /// Writes one key and value pair, both passed as strings.
        /// </summary>
        void WriteKeyValuePair(string key, string value);
        void Flush();
        void Close();
        }
    }

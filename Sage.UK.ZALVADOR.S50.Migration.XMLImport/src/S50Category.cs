/*
 * Wraps the file object for nominal category ranges, which is worked on by record number rather
 * than by adding records, and maps it to a NominalRange XML element. Read and Write pass a record
 * number to the file object. High, Low and Name read and write its fields as XML attributes, while
 * Id, Floating and Category are plain properties kept only on the wrapper.
 */
using System;
using FenveTec;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Xml.Serialization;
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System.Xml;

    [XmlRoot("NominalRange")]
    public class S50Category : S50FileBase
    {
        private readonly Category _object;
        private bool _disposed;
        private static SDOFileResourceManager _rm;
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }
            _disposed = true;
            base.Dispose(disposing);
        }
        public static S50Category FromXml(ref XmlReader reader)
        {
            return new XMLBase().FromXml<S50Category>(ref reader);
        }
        public S50Category()
        {
            // Unlike the record wrappers, nothing is started after creation; callers work on
            // records by number through Read and Write.
            _object = (Category)CreateFileBaseObject("Category");
        }
        /// <summary>
        /// This static property returns an array of file resources.
        /// </summary>
        public static string[] FileResources => null;

        public static bool OpenResources()
        {
            return OpenResources(out _rm, FileResources);
        }
        public static bool ReleaseResources()
        {
            return ReleaseResources(_rm);
        }
        public bool Read(int lRecNo)
        {
            return _object.Read(lRecNo);
        }
        public bool Write(int lRecNo)
        {
            return _object.Write(lRecNo);
        }
        /// <summary>
        /// Here Count is a method call on the file object, evaluated on every read.
        /// </summary>
        public int Count => _object.Count();

        [XmlAttribute]
        public int Id { get; set;}

        [XmlAttribute]
        public string High
        {
            get => (string) GetField("HIGH");
            set => SetField("HIGH", value);
        }

        [XmlAttribute]
        public string Low
        {
            get => (string) GetField("LOW");
            set => SetField("LOW", value);
        }

        [XmlAttribute]
        public string Name
        {
            get => (string) GetField("NAME");
            set => SetField("NAME", value);
        }


        /// <summary>
        /// Floating and Category are auto-properties, not fields of the file object, so values set
        /// on them appear only in the XML.
        /// </summary>
        [XmlAttribute]
        public string Floating { get; set;}


        [XmlAttribute]
        public int Category { get; set;}


        public DateTime RecordCreateDate
        {
            get => (DateTime) GetField("RECORD_CREATE_DATE");
            set => SetField("RECORD_CREATE_DATE", value);
        }
        public short RecordDeleted
        {
            get => (short) GetField("RECORD_DELETED");
            set => SetField("RECORD_DELETED", value);
        }
        public DateTime RecordModifyDate
        {
            get => (DateTime) GetField("RECORD_MODIFY_DATE");
            set => SetField("RECORD_MODIFY_DATE", value);
        }
    }
}

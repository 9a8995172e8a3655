/*
 * Wraps a StockCategory record from the base class factory for XML import, reading and writing
 * Name under the field key NAME and saving through Write at a given record number.
 */
using System;
using System.Xml;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    [XmlRoot("ProductCategory")]
    public class S50ProductCategory : S50FileBase
    {
        private readonly FenveTec.StockCategory _object;
        private bool _disposed;
        
        public S50ProductCategory()
        {
            // The cast assumes the factory returns a StockCategory for this name.
            _object = (FenveTec.StockCategory)CreateFileBaseObject("StockCategory");
        }

        [XmlAttribute]
        public int Id
        {
            // Id is kept only in this property and is not stored in the wrapped record.
            get;
            set;
        }

        [XmlAttribute]
        public string Name
        {
            get => (string)GetField("NAME");
            set => SetField("NAME", value);
        }

        public static S50ProductCategory FromXml(ref XmlReader reader)
        {
            return new XMLBase().FromXml<S50ProductCategory>(ref reader);
        }

        public bool Write(int lRecNo)
        {
            return _object.Write(lRecNo);
        }

        #region IDisposable

        /// <summary>
        /// Releases nothing itself; it records disposal and defers to the base class.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }
            _disposed = true;
            base.Dispose(disposing);
        }
        #endregion

    }
}

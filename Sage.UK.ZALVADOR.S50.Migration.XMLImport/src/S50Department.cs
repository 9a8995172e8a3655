using System.Xml;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Wraps the SDO DepartmentData file object for one Department element; the record number is
    /// the department number, so departments are read and written by number instead of AddNew.
    /// </summary>
    [XmlRoot("Department")]
    public class S50Department : S50FileBase
    {
        private readonly FenveTec.DepartmentData _object;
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

        public static S50Department FromXml(ref XmlReader reader)
        {
            return new XMLBase().FromXml<S50Department>(ref reader);
        }

        public S50Department()
        {
            _object = (FenveTec.DepartmentData)CreateFileBaseObject("DepartmentData");
        }

        public static string[] FileResources => new[] { "DepartmentData" };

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
        /// The source department id, zero-based; held on this object only.
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public string Name
        {
            get => (string)GetField("NAME");
            set => SetField("NAME", value);
        }

        public string DeptRef
        {
            get => (string)GetField("DEPT_REF");
            set => SetField("DEPT_REF", value);
        }
    }
}

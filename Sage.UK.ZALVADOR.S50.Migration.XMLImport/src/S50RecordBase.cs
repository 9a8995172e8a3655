/*
 * Exposes record navigation and editing on top of S50Base by forwarding each call to the inherited
 * RecordBaseObject and returning its result unchanged; apart from a disposal flag it keeps no
 * state of its own.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class S50RecordBase : S50Base
    {
        private bool _disposed;

        #region Properties

        /// <summary>
        /// XmlIgnore keeps Count and RecordNumber out of XML serialization, so both are read live
        /// from RecordBaseObject on each access.
        /// </summary>
        [XmlIgnore]
        public int Count { get { return RecordBaseObject.Count; } }

        [XmlIgnore]
        public int RecordNumber { get { return RecordBaseObject.RecordNumber(); } }

        #endregion

        #region Public Methods

        /// <summary>
        /// Sets the disposed flag and always calls base.Dispose, including on repeated calls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        public bool CancelUpdate()
        {
            return RecordBaseObject.CancelUpdate();
        }

        /// <summary>
        /// The partial flag is passed through unchanged; matching rules are decided by
        /// RecordBaseObject.Find.
        /// </summary>
        public bool Find(bool partial)
        {
            return RecordBaseObject.Find(partial);
        }

        public bool MoveFirst()
        {
            return RecordBaseObject.MoveFirst();
        }

        public bool MoveLast()
        {
            return RecordBaseObject.MoveLast();
        }

        public bool MoveNext()
        {
            return RecordBaseObject.MoveNext();
        }

        public bool MovePrev()
        {
            return RecordBaseObject.MovePrev();
        }

        public bool Remove()
        {
            return RecordBaseObject.Remove();
        }

        #endregion
    }
}

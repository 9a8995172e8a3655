/*
 * Wraps another stream so a subscriber can follow its position as data moves. Read, Write, Seek
 * and the Position setter each forward to the inner stream first and then call OnPositionChanged,
 * so handlers read the updated Position.
 */
using System;
using System.IO;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Passes every call through to the wrapped stream and raises PositionChanged whenever a read,
    /// write or seek moves the position. Disposing the wrapper disposes the wrapped stream.
    /// </summary>
    public class ProgressStreamWrapper : Stream
    {
        /// <summary>
        /// Owned by the wrapper. A null inner stream is not rejected here and fails on first use.
        /// </summary>
        private readonly Stream _innerStream;

        public event EventHandler PositionChanged;

        public ProgressStreamWrapper(Stream innerStream)
        {
            _innerStream = innerStream;
        }

        public override bool CanRead { get { return _innerStream.CanRead; } }

        public override bool CanSeek { get { return _innerStream.CanSeek; } }

        public override bool CanWrite { get { return _innerStream.CanWrite; } }

        public override long Length { get { return _innerStream.Length; } }

        public override long Position
        {
            get { return _innerStream.Position; }
            set
            {
                _innerStream.Position = value;
                OnPositionChanged();
            }
        }

        public override void Flush()
        {
            _innerStream.Flush();
        }

        public override int Read(byte[] buffer, int offset, int count)
        {
            var read = _innerStream.Read(buffer, offset, count);
            // Raised even when Read returns 0 at the end of the stream, so handlers can see the
            // same position twice.
            OnPositionChanged();
            return read;
        }

        public override long Seek(long offset, SeekOrigin origin)
        {
            var position = _innerStream.Seek(offset, origin);
            OnPositionChanged();
            return position;
        }

        public override void SetLength(long value)
        {
            _innerStream.SetLength(value);
        }

        public override void Write(byte[] buffer, int offset, int count)
        {
            _innerStream.Write(buffer, offset, count);
            OnPositionChanged();
        }

        protected override void Dispose(bool disposing)
        {
            // When called from the finalizer (disposing false), the inner stream is left alone.
            if (disposing) _innerStream.Dispose();
            base.Dispose(disposing);
        }

        private void OnPositionChanged()
        {
            // Copying to a local keeps a handler removed between check and call from causing a
            // null call.
            var handler = PositionChanged;
            if (handler != null) handler(this, EventArgs.Empty);
        }
    }
}

/*
 * Base for migration steps: it checks the shared static cancellation token and profiles each step
 * under the subclass's type name, with a dispose pattern that only records that disposal happened.
 */
using System;
using System.Threading;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class BMigration : IDisposable
    {
        protected BMigration()
        {
        }

        protected string Name
        {
            get { return GetType().Name; }
        }

        /// <summary>
        /// Static, so a single token is shared by every migration step.
        /// </summary>
        public static CancellationToken CancellationToken { get; set; }

        protected void Prepare()
        {
            // Throws OperationCanceledException before profiling starts, so a cancelled step never
            // opens a profiling entry that WrapUp would have to close.
            CancellationToken.ThrowIfCancellationRequested();
            StartProfiling();
        }

        protected void WrapUp()
        {
            Profiling.End(Name);
        }

        private void StartProfiling()
        {
            Profiling.Begin(Name);
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private bool _disposed;
        protected virtual void Dispose(bool disposing)
        {
            // A repeated call returns at once; the base only sets the flag.
            if (_disposed) return;

            _disposed = true;
        }
    }
}

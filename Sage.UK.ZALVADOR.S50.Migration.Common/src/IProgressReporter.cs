/*
 * COM-exposed progress contracts: IProgressReporterEvents is an event sink with one method each
 * for start, change and finish, and IProgressReporter offers Start, ReportProgress, AddMessage and
 * Finish, plus three .NET events that use the same event argument types.
 */
using System;
using System.Runtime.InteropServices;

#pragma warning disable 1591	// Missing XML comment for publicly visible type or member.

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// The fixed Guid is this sink's COM identity, and InterfaceIsIDispatch means COM clients reach
    /// its methods only through late-bound dispatch.
    /// </summary>
    [ComVisible(true)]
    [Guid("20563F51-DA4A-4161-BA52-C9D8CD8488F9")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IProgressReporterEvents
    {
        //  These events report progress with a Start event, incremented Changed events and a Finish event.
        void OnProgressStarted(ProgressStartedEventArgs e);
        void OnProgressChanged(ProgressChangedEventArgs e);
        void OnProgressFinished(ProgressFinishedEventArgs e);
    }

    /// <summary>
    /// As a dual interface it can be called through its vtable or through IDispatch, so changing
    /// the Guid or the member order breaks existing COM callers.
    /// </summary>
    [ComVisible(true)]
    [Guid("AC7B967C-4D52-4EC9-96CF-1CF6BD21D759")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProgressReporter
    {
        event ProgressStartedEventHandler OnProgressStarted;
        event ProgressChangedEventHandler OnProgressChanged;
        event ProgressFinishedEventHandler OnProgressFinished;

        double Maximum();
        void Start(int minimum, int maximum, string description);
        void ReportProgress(int value);
        /// <summary>
        /// The three ReportProgress overloads take a value, a description, or both.
        /// </summary>
        void ReportProgress(string description);
        void ReportProgress(int value, string description);
        /// <summary>
        /// A message carries a StatusArea, a StatusMessageSeverity, a description and a code.
        /// </summary>
        void AddMessage(StatusArea area, StatusMessageSeverity severity, string description, string code);
        void Finish(bool result);
        int StepsCompleted();
    }
}

#pragma warning restore 1591	// Missing XML comment for publicly visible type or member.

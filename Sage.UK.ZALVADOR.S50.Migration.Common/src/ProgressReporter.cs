namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Keeps the state of one progress run and raises the IProgressReporter events; the value
    /// and description of the last report are kept for the next event.
    /// </summary>
    public class ProgressReporter : IProgressReporter
    {
        private int _maximum;
        private int _value;
        private int _steps;
        private string _description = string.Empty;

        public event ProgressStartedEventHandler OnProgressStarted;
        public event ProgressChangedEventHandler OnProgressChanged;
        public event ProgressFinishedEventHandler OnProgressFinished;

        public double Maximum()
        {
            return _maximum;
        }

        public void Start(int minimum, int maximum, string description)
        {
            _maximum = maximum;
            _value = minimum;
            _steps = 0;
            _description = description;
            if (OnProgressStarted != null) OnProgressStarted(this, new ProgressStartedEventArgs(minimum, maximum, description));
        }

        public void ReportProgress(int value)
        {
            ReportProgress(value, _description);
        }

        public void ReportProgress(string description)
        {
            ReportProgress(_value, description);
        }

        public void ReportProgress(int value, string description)
        {
            _value = value;
            _description = description;
            _steps++;
            if (OnProgressChanged != null) OnProgressChanged(this, new ProgressChangedEventArgs(value, description));
        }

        /// <summary>
        /// Messages are kept by Status; the reporter passes them on there.
        /// </summary>
        public void AddMessage(StatusArea area, StatusMessageSeverity severity, string description, string code)
        {
            Status.AddMessage(area, severity, description, code);
        }

        public void Finish(bool result)
        {
            if (OnProgressFinished != null) OnProgressFinished(this, new ProgressFinishedEventArgs(result));
        }

        public int StepsCompleted()
        {
            return _steps;
        }
    }
}

using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Sent for each progress report: the current value and description.
    /// </summary>
    public class ProgressChangedEventArgs : EventArgs
    {
        public ProgressChangedEventArgs(int value, string description)
        {
            Value = value;
            Description = description;
        }

        public int Value { get; private set; }
        public string Description { get; private set; }
    }
}

using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Sent when a progress run starts: its bounds and description.
    /// </summary>
    public class ProgressStartedEventArgs : EventArgs
    {
        public ProgressStartedEventArgs(int minimum, int maximum, string description)
        {
            Minimum = minimum;
            Maximum = maximum;
            Description = description;
        }

        public int Minimum { get; private set; }
        public int Maximum { get; private set; }
        public string Description { get; private set; }
    }
}

using System.Collections.Generic;
using System.Diagnostics;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Times named sections of work when ApplicationConfig.ProfilingEnabled() is true; each End writes
    /// the time since the matching Begin to the debug log.
    /// </summary>
    public static class Profiling
    {
        private static readonly Dictionary<string, Stopwatch> Timers = new Dictionary<string, Stopwatch>();

        public static bool ProfilingEnabled
        {
            get { return ApplicationConfig.ProfilingEnabled(); }
        }

        public static void Begin(string name)
        {
            if (!ProfilingEnabled) return;
            Timers[name] = Stopwatch.StartNew();
        }

        public static void End(string name)
        {
            Stopwatch timer;
            if (!ProfilingEnabled || !Timers.TryGetValue(name, out timer)) return;
            timer.Stop();
            Timers.Remove(name);
            Status.Debug("Profiling", string.Format("{0}: {1} ms", name, timer.ElapsedMilliseconds));
        }
    }
}

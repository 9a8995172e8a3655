// Stand-in for the data-objects engine of the UK accounts product (COM class SDOEngine of the
// FenveTec type library): hands out workspaces, keeps the text of the last failure and writes a
// plain log once StartLogging has been given a file it can write to.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;

namespace FenveTec
{
    /// <summary>
    /// The engine's last failure.
    /// </summary>
    public class SDOError
    {
        public string Text { get; internal set; } = string.Empty;
    }

    public class SDOEngine
    {
        private string _logPath;

        public SDOEngine()
        {
            Workspaces = new Workspaces(this);
        }

        public SDOError LastError { get; } = new SDOError();

        public Workspaces Workspaces { get; }

        /// <summary>
        /// Picks a company under the data root: the first company folder whose ACCDATA holds the
        /// setup file. Returns the empty string when there is none.
        /// </summary>
        public string SelectCompany(string sageDataRootPath)
        {
            if (string.IsNullOrEmpty(sageDataRootPath) || !Directory.Exists(sageDataRootPath))
            {
                return Fail("No data folder " + sageDataRootPath, string.Empty);
            }

            foreach (var company in Directory.GetDirectories(sageDataRootPath))
            {
                var data = Path.Combine(company, "ACCDATA");
                if (File.Exists(Path.Combine(data, WorkSpace.SetupFile)))
                {
                    return data;
                }
            }

            return Fail("No company under " + sageDataRootPath, string.Empty);
        }

        /// <summary>
        /// Starts appending log lines to the file; false when the file cannot be written.
        /// </summary>
        public bool StartLogging(string path, int level)
        {
            try
            {
                File.AppendAllText(path, string.Format(CultureInfo.InvariantCulture, "{0:s} logging started, level {1}{2}", DateTime.Now, level, Environment.NewLine));
                _logPath = path;
                return true;
            }
            catch (Exception ex)
            {
                return Fail(ex.Message, false);
            }
        }

        internal T Fail<T>(string text, T result)
        {
            LastError.Text = text;
            Log(text);
            return result;
        }

        internal void Log(string text)
        {
            if (_logPath == null)
            {
                return;
            }

            File.AppendAllText(_logPath, string.Format(CultureInfo.InvariantCulture, "{0:s} {1}{2}", DateTime.Now, text, Environment.NewLine));
        }
    }

    /// <summary>
    /// The engine's workspaces, in the order they were added.
    /// </summary>
    public class Workspaces
    {
        private readonly SDOEngine _engine;
        private readonly List<WorkSpace> _items = new List<WorkSpace>();

        internal Workspaces(SDOEngine engine)
        {
            _engine = engine;
        }

        public WorkSpace Add(string name)
        {
            var workSpace = new WorkSpace(_engine, name);
            _items.Add(workSpace);
            return workSpace;
        }

        public void Clear()
        {
            _items.Clear();
        }
    }
}

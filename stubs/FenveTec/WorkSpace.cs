// Stand-in for a workspace of the UK accounts product's data-objects engine (COM class WorkSpace,
// interface IWorkSpace): connects to one company data folder and creates the record, file and
// posting objects by name. Each object kind keeps its records in <Kind>.xml in that folder, so
// what one object writes, any later object of that kind reads.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace FenveTec
{
    public interface IWorkSpace
    {
        bool Connect(string Path = "", string Usr = "", string Psw = "", string Unique = "");
        object CreateObject(string Name);
        void Disconnect();
        object CreateESubmissionSetting();
    }

    public class WorkSpace : IWorkSpace
    {
        /// <summary>
        /// A company data folder is one that holds this file.
        /// </summary>
        internal const string SetupFile = "SETUP.DTA";

        private readonly Dictionary<string, RecordStore> _stores = new Dictionary<string, RecordStore>(StringComparer.OrdinalIgnoreCase);

        internal WorkSpace(SDOEngine engine, string name)
        {
            Engine = engine;
            Name = name;
        }

        public string Name { get; }

        internal SDOEngine Engine { get; }

        /// <summary>
        /// The connected company data folder; null while not connected.
        /// </summary>
        internal string CompanyFolder { get; private set; }

        public bool Connect(string Path = "", string Usr = "", string Psw = "", string Unique = "")
        {
            if (string.IsNullOrEmpty(Path) || !File.Exists(System.IO.Path.Combine(Path, SetupFile)))
            {
                return Engine.Fail("No company data in " + Path, false);
            }

            CompanyFolder = Path;
            _stores.Clear();
            Engine.Log(string.Format("{0} connected to {1} as {2}", Name, Path, Usr));
            return true;
        }

        public void Disconnect()
        {
            Engine.Log(string.Format("{0} disconnected from {1}", Name, CompanyFolder));
            CompanyFolder = null;
            _stores.Clear();
        }

        /// <summary>
        /// Creates the object of the given name, matched ignoring case; null for a name the
        /// engine does not know or while not connected.
        /// </summary>
        public object CreateObject(string Name)
        {
            if (CompanyFolder == null)
            {
                return Engine.Fail("Not connected", (object)null);
            }

            var type = typeof(WorkSpace).Assembly.GetTypes().FirstOrDefault(t => !t.IsAbstract && typeof(SDOObject).IsAssignableFrom(t) && string.Equals(t.Name, Name, StringComparison.OrdinalIgnoreCase));
            if (type == null)
            {
                return Engine.Fail("Unknown object " + Name, (object)null);
            }

            var created = (SDOObject)Activator.CreateInstance(type, true);
            created.Attach(this);
            return created;
        }

        public object CreateESubmissionSetting()
        {
            return CreateObject("ESubmissionSetting");
        }

        /// <summary>
        /// The records of one object kind, read from the company folder on first use.
        /// </summary>
        internal RecordStore Store(string kind)
        {
            if (!_stores.TryGetValue(kind, out var store))
            {
                store = new RecordStore(kind, System.IO.Path.Combine(CompanyFolder, kind + ".xml"));
                _stores.Add(kind, store);
            }

            return store;
        }
    }
}

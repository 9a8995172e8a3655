// Stand-in for the common shape of the UK accounts product's data objects (FenveTec type
// library): every object carries a buffer of named fields, reached through its Fields collection
// (Item(name).Value or Fields[name].Value). Record objects move over the records of their kind,
// file objects read and write records by number.
using System;
using System.Collections.Generic;
using System.Linq;

namespace FenveTec
{
    public class Field
    {
        private readonly SDOObject _owner;

        internal Field(SDOObject owner, string name)
        {
            _owner = owner;
            Name = name;
        }

        public string Name { get; }

        public object Value
        {
            get => _owner.GetValue(Name);
            set => _owner.SetValue(Name, value);
        }
    }

    public class Fields
    {
        private readonly SDOObject _owner;

        internal Fields(SDOObject owner)
        {
            _owner = owner;
        }

        [System.Runtime.CompilerServices.IndexerName("Default")]
        public Field this[object index] => Item(index);

        public Field Item(object index)
        {
            return new Field(_owner, Convert.ToString(index));
        }
    }

    /// <summary>
    /// An object of the engine: its kind names the records it works on.
    /// </summary>
    public abstract class SDOObject
    {
        internal Dictionary<string, object> Buffer = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        /// <summary>
        /// Fields written since the buffer was last loaded: what Find looks for.
        /// </summary>
        internal readonly HashSet<string> Written = new HashSet<string>(StringComparer.OrdinalIgnoreCase);

        protected SDOObject()
        {
            Fields = new Fields(this);
        }

        public Fields Fields { get; }

        internal WorkSpace WorkSpace { get; private set; }

        internal virtual string Kind => GetType().Name;

        internal RecordStore Store => WorkSpace.Store(Kind);

        internal virtual void Attach(WorkSpace workSpace)
        {
            WorkSpace = workSpace;
        }

        internal object GetValue(string name)
        {
            return Buffer.TryGetValue(name, out var value) ? value : Layouts.Empty(Kind, name);
        }

        internal void SetValue(string name, object value)
        {
            Buffer[name] = Layouts.Coerce(Kind, name, value);
            Written.Add(name);
        }

        /// <summary>
        /// Fills the buffer from record n (1-based); an empty buffer when there is no such record.
        /// </summary>
        internal bool Load(int n)
        {
            Written.Clear();
            var found = n >= 1 && n <= Store.Records.Count;
            Buffer = found
                ? new Dictionary<string, object>(Store.Records[n - 1], StringComparer.OrdinalIgnoreCase)
                : new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            return found;
        }

        internal T Fail<T>(string text, T result)
        {
            return WorkSpace.Engine.Fail(text, result);
        }
    }

    public interface ISDORecord
    {
        int Count { get; }
        int RecordNumber();
        bool MoveFirst();
        bool MoveLast();
        bool MoveNext();
        bool MovePrev();
        bool Find(bool Partial);
        bool Remove();
        bool CancelUpdate();
    }

    /// <summary>
    /// A record object: a current record, AddNew or Edit, then Update to store the buffer.
    /// </summary>
    public abstract class SDORecord : SDOObject, ISDORecord
    {
        private enum EditMode { None, Add, Edit }

        private EditMode _mode;
        private int _current;

        public int Count => Store.Records.Count;

        public int RecordNumber()
        {
            return _current;
        }

        public bool AddNew()
        {
            Load(0);
            _mode = EditMode.Add;
            return true;
        }

        public bool Edit()
        {
            if (_current == 0)
            {
                return Fail("No current record to edit", false);
            }

            _mode = EditMode.Edit;
            return true;
        }

        /// <summary>
        /// Stores the buffer: a new record after AddNew, the current one after Edit.
        /// </summary>
        public bool Update()
        {
            switch (_mode)
            {
                case EditMode.Add:
                    Store.Records.Add(new Dictionary<string, object>(Buffer, StringComparer.OrdinalIgnoreCase));
                    _current = Store.Records.Count;
                    break;
                case EditMode.Edit:
                    Store.Records[_current - 1] = new Dictionary<string, object>(Buffer, StringComparer.OrdinalIgnoreCase);
                    break;
                default:
                    return Fail("Update without AddNew or Edit", false);
            }

            _mode = EditMode.None;
            Written.Clear();
            Store.Save();
            return true;
        }

        public bool CancelUpdate()
        {
            _mode = EditMode.None;
            Load(_current);
            return true;
        }

        public bool MoveFirst() => MoveTo(1);

        public bool MoveLast() => MoveTo(Count);

        public bool MoveNext() => MoveTo(_current + 1);

        public bool MovePrev() => MoveTo(_current - 1);

        public bool Move(int rows) => MoveTo(_current + rows);

        /// <summary>
        /// Finds the first record holding the values written since the buffer was loaded; with
        /// Partial, text values need only start with them.
        /// </summary>
        public bool Find(bool Partial)
        {
            var wanted = Written.ToDictionary(name => name, name => Buffer[name], StringComparer.OrdinalIgnoreCase);
            if (wanted.Count == 0)
            {
                return false;
            }

            for (var n = 1; n <= Count; n++)
            {
                var record = Store.Records[n - 1];
                if (wanted.All(w => record.TryGetValue(w.Key, out var value) && Matches(value, w.Value, Partial)))
                {
                    return MoveTo(n);
                }
            }

            return false;
        }

        public bool Remove()
        {
            if (_current == 0)
            {
                return Fail("No current record to remove", false);
            }

            Store.Records.RemoveAt(_current - 1);
            Store.Save();
            return MoveTo(Math.Min(_current, Count));
        }

        private bool MoveTo(int n)
        {
            _mode = EditMode.None;
            if (n < 1 || n > Count)
            {
                return false;
            }

            _current = n;
            return Load(n);
        }

        private static bool Matches(object value, object wanted, bool partial)
        {
            if (partial && value is string text && wanted is string start)
            {
                return text.StartsWith(start, StringComparison.OrdinalIgnoreCase);
            }

            return Equals(value, wanted);
        }
    }

    public interface ISDOFile
    {
        int Count();
        bool Read(int lRecNo);
        bool Write(int lRecNo);
    }

    /// <summary>
    /// A file object: records read and written by number.
    /// </summary>
    public abstract class SDOFile : SDOObject, ISDOFile
    {
        public int Count()
        {
            return Store.Records.Count;
        }

        public bool Read(int lRecNo)
        {
            return Load(lRecNo);
        }

        /// <summary>
        /// Stores the buffer as record lRecNo, adding empty records up to it where needed.
        /// </summary>
        public bool Write(int lRecNo)
        {
            if (lRecNo < 1)
            {
                return Fail("Record number " + lRecNo, false);
            }

            while (Store.Records.Count < lRecNo)
            {
                Store.Records.Add(new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase));
            }

            Store.Records[lRecNo - 1] = new Dictionary<string, object>(Buffer, StringComparer.OrdinalIgnoreCase);
            Written.Clear();
            Store.Save();
            return true;
        }
    }
}

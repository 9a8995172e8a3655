// Stand-in for the posting objects of the UK accounts product's data-objects type library
// (FenveTec): Product (a stock record loaded by code), StockAllocation, DiaryEvent with its
// DiaryEventLabel, and TransactionPost, which posts a header and its splits as double entries to
// the nominal records and to the customer or supplier balance, and keeps them as HeaderData and
// SplitData records.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace FenveTec
{
    /// <summary>
    /// A product: the stock record found by its code.
    /// </summary>
    public class Product : SDOObject
    {
        internal override string Kind => "StockRecord";

        public bool Load(ref object key)
        {
            var code = Convert.ToString(key);
            var index = Store.Records.FindIndex(r => r.TryGetValue("STOCK_CODE", out var value) && string.Equals((string)value, code, StringComparison.OrdinalIgnoreCase));
            return Load(index + 1);
        }

        internal string StockCode => (string)GetValue("STOCK_CODE");
    }

    public class StockAllocation : SDOObject
    {
        public Product Product { get; set; }
        public double QtyAllocated { get => (double)(GetValue("QTY_ALLOCATED") ?? 0d); set => SetValue("QTY_ALLOCATED", value); }
        public DateTime Date { get => (DateTime)(GetValue("DATE") ?? DateTime.MinValue); set => SetValue("DATE", value); }
        public string Reference { get => (string)GetValue("REFERENCE"); set => SetValue("REFERENCE", value); }
        public string Details { get => (string)GetValue("DETAILS"); set => SetValue("DETAILS", value); }

        /// <summary>
        /// Keeps the allocation against the loaded product.
        /// </summary>
        public bool Update()
        {
            if (string.IsNullOrEmpty(Product?.StockCode))
            {
                return Fail("No product loaded for the allocation", false);
            }

            SetValue("STOCK_CODE", Product.StockCode);
            Store.Records.Add(new Dictionary<string, object>(Buffer, StringComparer.OrdinalIgnoreCase));
            Store.Save();
            return true;
        }
    }

    public class DiaryEventLabel : SDOObject
    {
        private int _number;

        /// <summary>
        /// Loads the label with the given number, if the company has it.
        /// </summary>
        public bool Load(ref object key)
        {
            _number = Convert.ToInt32(key);
            return Load(_number);
        }

        internal int Number => _number;
    }

    public class DiaryEvent : SDOObject
    {
        public DiaryEventOccurenceType OccurrenceType { get => (DiaryEventOccurenceType)Convert.ToInt32(GetValue("OCCURRENCE_TYPE") ?? 0); set => SetValue("OCCURRENCE_TYPE", value); }
        public string Subject { get => (string)GetValue("SUBJECT"); set => SetValue("SUBJECT", value); }
        public string Location { get => (string)GetValue("LOCATION"); set => SetValue("LOCATION", value); }
        public DateTime StartTime { get => (DateTime)(GetValue("START_TIME") ?? DateTime.MinValue); set => SetValue("START_TIME", value); }
        public DateTime EndTime { get => (DateTime)(GetValue("END_TIME") ?? DateTime.MinValue); set => SetValue("END_TIME", value); }
        public int HasReminder { get => Convert.ToInt32(GetValue("HAS_REMINDER") ?? 0); set => SetValue("HAS_REMINDER", value); }
        public int ReminderMinutesBeforeStart { get => Convert.ToInt32(GetValue("REMINDER_MINUTES_BEFORE_START") ?? 0); set => SetValue("REMINDER_MINUTES_BEFORE_START", value); }
        public DiaryEventLabel Label { get; set; }

        public bool Update()
        {
            SetValue("LABEL", Label?.Number ?? 0);
            Store.Records.Add(new Dictionary<string, object>(Buffer, StringComparer.OrdinalIgnoreCase));
            Store.Save();
            return true;
        }
    }

    /// <summary>
    /// The header of a posting.
    /// </summary>
    public class HeaderData : SDOObject { }

    /// <summary>
    /// One split of a posting.
    /// </summary>
    public class SplitData : SDOObject { }

    /// <summary>
    /// The splits of a posting; each read of Add appends a new split and returns it.
    /// </summary>
    public class SplitDataCollection : IEnumerable
    {
        private readonly WorkSpace _workSpace;
        private readonly List<SplitData> _items = new List<SplitData>();

        internal SplitDataCollection(WorkSpace workSpace)
        {
            _workSpace = workSpace;
        }

        public SplitData Add
        {
            get
            {
                var split = new SplitData();
                split.Attach(_workSpace);
                _items.Add(split);
                return split;
            }
        }

        internal int Count => _items.Count;

        public IEnumerator GetEnumerator()
        {
            return _items.GetEnumerator();
        }
    }

    public class TransactionPost : SDOObject
    {
        public HeaderData Header { get; private set; }

        public SplitDataCollection Items { get; private set; }

        internal override void Attach(WorkSpace workSpace)
        {
            base.Attach(workSpace);
            Header = new HeaderData();
            Header.Attach(workSpace);
            Items = new SplitDataCollection(workSpace);
        }

        /// <summary>
        /// Posts the transaction. Debits are positive nominal balances. Sales and purchase types
        /// post the gross to the debtors or creditors control account and move the customer's or
        /// supplier's balance; bank types post the gross to the bank nominal code in the header's
        /// account reference; journals post each split alone. Nothing is posted when a code or a
        /// control account is missing.
        /// </summary>
        public bool Update()
        {
            var type = Convert.ToInt32(Header.GetValue("TYPE") ?? 0);
            var accountRef = (string)Header.GetValue("ACCOUNT_REF") ?? string.Empty;
            var entries = new List<KeyValuePair<string, double>>();
            var ledgerMove = 0d;

            foreach (SplitData split in Items)
            {
                var nominal = (string)split.GetValue("NOMINAL_CODE") ?? string.Empty;
                var net = Convert.ToDouble(split.GetValue("NET_AMOUNT") ?? 0d);
                var tax = Convert.ToDouble(split.GetValue("TAX_AMOUNT") ?? 0d);
                var gross = net + tax;
                switch (type)
                {
                    case 1: // SI
                        Post(entries, nominal, -net, "STAX_NO", -tax, "DEBTORS_NO", gross); ledgerMove += gross; break;
                    case 2: case 5: // SC, SD
                        Post(entries, nominal, net, "STAX_NO", tax, "DEBTORS_NO", -gross); ledgerMove -= gross; break;
                    case 3: case 4: // SR, SA: the split's code is the bank
                        Post(entries, nominal, gross, null, 0, "DEBTORS_NO", -gross); ledgerMove -= gross; break;
                    case 6: // PI
                        Post(entries, nominal, net, "PTAX_NO", tax, "CREDITORS_NO", -gross); ledgerMove += gross; break;
                    case 7: case 10: // PC, PD
                        Post(entries, nominal, -net, "PTAX_NO", -tax, "CREDITORS_NO", gross); ledgerMove -= gross; break;
                    case 8: case 9: // PP, PA: the split's code is the bank
                        Post(entries, nominal, -gross, null, 0, "CREDITORS_NO", gross); ledgerMove -= gross; break;
                    case 11: case 13: case 17: // BP, CP, VP
                        Post(entries, nominal, net, "PTAX_NO", tax, null, 0); entries.Add(new KeyValuePair<string, double>(accountRef, -gross)); break;
                    case 12: case 14: case 18: // BR, CR, VR
                        Post(entries, nominal, -net, "STAX_NO", -tax, null, 0); entries.Add(new KeyValuePair<string, double>(accountRef, gross)); break;
                    case 15: // JD
                        Post(entries, nominal, net, null, 0, null, 0); break;
                    case 16: // JC
                        Post(entries, nominal, -net, null, 0, null, 0); break;
                    default:
                        return Fail("Transaction type " + type + " is not posted", false);
                }
            }

            var nominals = WorkSpace.Store("NominalRecord");
            var missing = entries.Select(e => e.Key).FirstOrDefault(code => FindRecord(nominals, "ACCOUNT_REF", code) == null);
            if (missing != null)
            {
                return Fail("Nominal code '" + missing + "' not found", false);
            }

            var ledger = type <= 5 ? WorkSpace.Store("SalesRecord") : type <= 10 ? WorkSpace.Store("PurchaseRecord") : null;
            var account = ledger == null ? null : FindRecord(ledger, "ACCOUNT_REF", accountRef);
            if (ledger != null && account == null)
            {
                return Fail("Account '" + accountRef + "' not found", false);
            }

            foreach (var entry in entries)
            {
                AddToBalance(FindRecord(nominals, "ACCOUNT_REF", entry.Key), entry.Value);
            }
            nominals.Save();

            if (account != null)
            {
                AddToBalance(account, ledgerMove);
                ledger.Save();
            }

            Keep(entries);
            return true;
        }

        /// <summary>
        /// Adds the split's own entry and, where the amounts are not zero, the tax and control
        /// entries, the control accounts being nominal record numbers in the control data.
        /// </summary>
        private void Post(List<KeyValuePair<string, double>> entries, string nominal, double amount, string taxControl, double tax, string control, double controlAmount)
        {
            entries.Add(new KeyValuePair<string, double>(nominal, amount));
            if (taxControl != null && tax != 0)
            {
                entries.Add(new KeyValuePair<string, double>(ControlAccount(taxControl), tax));
            }
            if (control != null && controlAmount != 0)
            {
                entries.Add(new KeyValuePair<string, double>(ControlAccount(control), controlAmount));
            }
        }

        private string ControlAccount(string field)
        {
            var controlData = WorkSpace.Store("ControlData").Records.FirstOrDefault();
            var number = controlData != null && controlData.TryGetValue(field, out var value) ? Convert.ToInt32(value) : 0;
            var nominals = WorkSpace.Store("NominalRecord").Records;
            return number >= 1 && number <= nominals.Count && nominals[number - 1].TryGetValue("ACCOUNT_REF", out var code)
                ? (string)code
                : "(control account " + field + ")";
        }

        private void Keep(List<KeyValuePair<string, double>> entries)
        {
            var headers = WorkSpace.Store("HeaderData");
            var splits = WorkSpace.Store("SplitData");
            var header = new Dictionary<string, object>(Header.Buffer, StringComparer.OrdinalIgnoreCase)
            {
                ["NO_OF_SPLIT"] = Items.Count,
                ["FIRST_SPLIT"] = splits.Records.Count + 1,
                ["LAST_SPLIT"] = splits.Records.Count + Items.Count,
                ["NET_AMOUNT"] = Items.Cast<SplitData>().Sum(s => Convert.ToDouble(s.GetValue("NET_AMOUNT") ?? 0d)),
                ["TAX_AMOUNT"] = Items.Cast<SplitData>().Sum(s => Convert.ToDouble(s.GetValue("TAX_AMOUNT") ?? 0d)),
            };
            headers.Records.Add(header);
            foreach (SplitData split in Items)
            {
                splits.Records.Add(new Dictionary<string, object>(split.Buffer, StringComparer.OrdinalIgnoreCase) { ["HEADER_NUMBER"] = headers.Records.Count });
            }
            headers.Save();
            splits.Save();
        }

        private static Dictionary<string, object> FindRecord(RecordStore store, string field, string value)
        {
            return store.Records.FirstOrDefault(r => r.TryGetValue(field, out var v) && string.Equals(((string)v)?.Trim(), value?.Trim(), StringComparison.OrdinalIgnoreCase));
        }

        private static void AddToBalance(Dictionary<string, object> record, double amount)
        {
            var balance = record.TryGetValue("BALANCE", out var value) ? Convert.ToDouble(value) : 0d;
            record["BALANCE"] = Math.Round(balance + amount, 2);
        }
    }
}

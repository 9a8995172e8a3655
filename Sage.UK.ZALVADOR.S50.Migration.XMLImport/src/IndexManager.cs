/*
 * Keeps a sorted map from trimmed codes to record numbers for one index file in the target folder,
 * and reads and writes that file as fixed-width records. Each record has codelength − 1
 * space-padded ASCII code bytes, one spare byte and a 4-byte int, where codelength depends on the
 * file name. WriteIndex appends to the file, so callers clear it first. Writing the five main
 * index files also stores the entry count in control data record 1. Errors are logged and never
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// This is a dumb class, it writes and reads indexes to/from binary files stored in a sage company.
    /// Format of index is loaded with existing records and can be used to rebuild an index
    /// The index does not lock on writing/updating and expects that indexes will be built in a single
	/// threaded migration tool.
    /// </summary>
    public class IndexManager
    {
        private readonly string _indexfilename;
        /// <summary>
        /// Keys are trimmed codes, and duplicates keep the first record number added.
        /// </summary>
        private readonly SortedDictionary<string, int> _index = new SortedDictionary<string, int>();

        public IndexManager(string indexfilename)
        {
            // The check is case-sensitive; "SALINDEX" becomes "SALINDEX.DTA", while a name already
            // ending in ".DTA" is kept as given.
            _indexfilename = indexfilename.EndsWith(".DTA") ? indexfilename : (indexfilename + ".DTA");
        }

        public void AddIndex(string code, int recno)
        {
            // A code that is already present after trimming is ignored, so the first record number
            // wins.
            if (!_index.ContainsKey(code.Trim()))
            {
                _index.Add(code.Trim(), recno);
            }
        }

        public void ReadIndex()
        {
            try
            {
                var position = 0;
                var codelength = GetCodeLength();
                var fileinfo = new FileInfo(Path.Combine(SDO.TargetFolder, _indexfilename));
                var filelength = fileinfo.Length;
                // Clears the existing entries before loading. If the file is missing, reading its
                // length throws, the error is logged and the map stays as it was.
                _index.Clear();
                while (position < filelength)
                {
                    // Reads codelength − 1 bytes, then skips the full codelength so the spare byte
                    // is passed over before the int.
                    var code = SDO.BinaryReadString(_indexfilename, position, codelength - 1).Trim();
                    position += codelength;
                    var offset = SDO.BinaryReadInt(_indexfilename, position);
                    position += 4;
                    AddIndex(code, offset);
                }
            }
            catch (Exception ex)
            {
                Status.Error(StatusArea.None, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString((int)MessageType.exMigrationFailed), this), ex, (int)MessageType.exMigrationFailed, "");
            }
        }

        public int RecordOffset(string code)
        {
            // Returns −1 when the code is absent.
            return _index.ContainsKey(code.Trim()) ? _index[code.Trim()] : -1;
        }

        public void WriteIndex()
        {
            try
            {
                var file = File.OpenWrite(Path.Combine(SDO.TargetFolder, _indexfilename));
                var codelength = GetCodeLength();
                var indexlength = codelength + 4;
                var index = new byte[indexlength];

                // Writing starts at the end of the file, so existing records stay and new ones
                // follow them.
                file.Seek(0, SeekOrigin.End);

                foreach (var kvp in _index)
                {
                    // Entries are written in the sorted dictionary's key order.
                    var codebytes = Encoding.ASCII.GetBytes(kvp.Key);
                    for (var i = 0; i < codelength - 1; i++)
                    { 
                        // Codes longer than codelength − 1 are cut short, and shorter ones are
                        // padded with spaces. For SALINDEX (length 9), "ABC" becomes "ABC" plus 5
                        // spaces, then a zero byte at position 8, then the int at bytes 9–12. The
                        // spare byte is never assigned, so it keeps its initial zero.
                        index[i] = i < kvp.Key.Length ? codebytes[i] : Convert.ToByte(32);
                    }
                    // BitConverter uses the machine's byte order for the 4 record-number bytes.
                    var offset = BitConverter.GetBytes(kvp.Value);
                    for (var i = 0; i < 4; i++)
                    { 
                        index[codelength + i] = offset[i];
                    }
                    file.Write(index, 0, indexlength);
                }
                file.Close();

                //update control data
                UpdateControlData();
            }
            catch (Exception ex)
            {
                Status.Error(StatusArea.None, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString((int)MessageType.exMigrationFailed), this), ex, (int)MessageType.exMigrationFailed, "");                
            }
        }

        /// <summary>
        /// Picks correct coding length based on index being used
        /// </summary>
        /// <returns></returns>
        private int GetCodeLength()
        {
            // Names are matched exactly, including ".DTA"; any other name, such as the
            // delivery-address account indexes, uses the default length of 9.
            switch (_indexfilename)
            {
                case "STOCK_ACTIVE_INDEX.DTA":
                    return 31;
                case "STKINDEX.DTA":
                    return 31;
                case "SALDAIDX.DTA":
                    return 13;
                case "PURDAIDX.DTA":
                    return 13;
                default:
                    return 9;
            }
        }

        private void UpdateControlData()
        {
            // Only the five main index files carry a count in control data; the active and
            // delivery-address indexes do not.
            if (!ControlDataUpdateRequired())
                return;

            using (var control = new S50ControlData())
            {
                control.Read(1);
                switch (_indexfilename)
                {
                    case "STKINDEX.DTA":
                        control.NoOfStock = _index.Count;
                        break;
                    case "NOMINDEX.DTA":
                        control.NoOfNominal = _index.Count;
                        break;
                    case "SALINDEX.DTA":
                        control.NoOfSales = _index.Count;
                        break;
                    case "PURINDEX.DTA":
                        control.NoOfPurchase = _index.Count;
                        break;
                    case "BNKINDEX.DTA":
                        control.NoOfBank = _index.Count;
                        break;
                }
                control.Write(1);
            }
        }

        private bool ControlDataUpdateRequired()
        {
            switch (_indexfilename)
            {
                case "STKINDEX.DTA":
                    return true;
                case "NOMINDEX.DTA":
                    return true;
                case "SALINDEX.DTA":
                    return true;
                case "PURINDEX.DTA":
                    return true;
                case "BNKINDEX.DTA":
                    return true;
            }
            return false;
        }
    }
}

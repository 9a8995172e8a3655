/*
 * Imports nominal ranges into the category table. The first Import on an instance blanks the name
 * and bounds of every category record. Each range then goes into the first free slot of its parent
 * block, and a floating range for 401 or 481 is also copied into the other one of those two
 * blocks. _cleardownDone holds per-instance state, so the clear runs once for each importer
 * object.
 */
using System;
using System.Threading;
using Ini;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportNominalRanges : ImporterBase, IImporter2
    {
        /// <summary>
        /// Set before clearing, so if ClearNominalRanges throws, later calls do not try the clear
        /// again.
        /// </summary>
        private bool _cleardownDone;
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                S50Category.ReleaseResources();
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        private void ClearNominalRanges()
        {
            var category = new S50Category();
            
            // Walks records 1 through Count, reading and writing back each one, so fields other
            // than Name, Low and High keep their values.
            for (int s50CategoryId = 1; s50CategoryId <= category.Count; s50CategoryId++)
            {
                category.Read(s50CategoryId);
                category.Name = "";
                category.Low = "";
                category.High = "";
                category.Write(s50CategoryId);
            }
        }

        private void AddNominalRange(int eParent, string sName, string sFromCode, string sToCode, string sFloat)
        {
            var categoryRanges = new S50Category();
            int currentCategoryId = 0;

            // Ordinary ranges search slots parent+0 to parent+79, and floating ones only parent+70
            // to parent+79. For example, floating under 401 tries 471 to 480. If no slot is free,
            // the loop ends on parent+79 and that record is overwritten.
            for (int iSubItemNumber = sFloat == "Y" ? 70 : 0; iSubItemNumber <= 79; iSubItemNumber++)
            {
                currentCategoryId = eParent + iSubItemNumber;
                categoryRanges.Read(currentCategoryId);
                
                // An empty Name marks a free slot, which matches the state ClearNominalRanges
                // leaves behind.
                if (categoryRanges.Name == "")
                {
                    break;
                }
            }
            
            categoryRanges.Name = sName;
            categoryRanges.Low = sFromCode;
            categoryRanges.High = sToCode;

            categoryRanges.Write(currentCategoryId);
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            try
            {
                if (!_cleardownDone)
                {
                    _cleardownDone = true;

                    Status.Update("Clearing Nominal Ranges", "");
                    ClearNominalRanges();
                }

                using (var nominalRange = source as S50Category)
                {
                    if (nominalRange == null)
                    {
                        return LogError("Deserialization");
                    }

                    AddNominalRange(nominalRange.Category, nominalRange.Name, nominalRange.Low, nominalRange.High, nominalRange.Floating);

                    // Floating ranges under 401 and 481 are stored in both blocks, which takes a
                    // free slot in each.
                    if (nominalRange.Floating == "Y")
                    {
                        if (nominalRange.Category == 401)
                        {
                            AddNominalRange(481, nominalRange.Name, nominalRange.Low, nominalRange.High, nominalRange.Floating);
                        }
                        if (nominalRange.Category == 481)
                        {
                            AddNominalRange(401, nominalRange.Name, nominalRange.Low, nominalRange.High, nominalRange.Floating);
                        }
                    }

                    Status.Update("Importing Nominal Ranges", "");
                    // Adds a 100 ms pause for every imported range.
                    Thread.Sleep(100);
                }
                return true;
            }
            catch (Exception ex)
            {

                return LogError(this, ex: ex);
            }
            finally
            {
                WrapUp();
            }
        }

        public bool Rollback()
        {
            return true;
        }

        /// <summary>
        /// Reports message 5500 in the NominalRanges area and always returns false.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.NominalRanges, string.Format(Status.GetMessageString(5500), message), 5500, currentRef, ex);
            return false;
        }
    }
}

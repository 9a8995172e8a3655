/*
 * Reads every nominal record through the data-object engine into a trial balance list and tags
 * accounts in the VAT range. Prepare must run before the engine is used. WrapUp runs in finally,
 * so it also runs after a failed read.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport.Importers {
    using System;
    using Sage.UK.ZALVADOR.S50.Migration.Common;
    using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
    using Sage.UK.ZALVADOR.S50.Migration.Common.TrialBalanceList;
    using FenveTec;
    
    
    public class ReadTrialBalance : BMigration
    {
        public void Read(ITrialBalanceValueList trialBalanceList)
        {
            try
            {
                Prepare();
                dynamic oRecord = SDO.CreateObject("NominalRecord");
                // If MoveFirst returns false, the ledger is empty and the list stays unchanged.
                // Otherwise the result of MoveNext ends the loop.
                bool hasRecord = oRecord.MoveFirst();
                while (hasRecord)
                {
                    var trialBalanceValue = new TrialBalanceValue();

                    trialBalanceValue.Reference = (string)SDOHelper.Read(oRecord, "ACCOUNT_REF");
                    trialBalanceValue.Name = (string)SDOHelper.Read(oRecord, "NAME");
                    // An explicit cast from object unboxes, so BALANCE must come back as a boxed
                    // decimal. A double or null here throws, and the exception reaches the caller
                    // after WrapUp.
                    trialBalanceValue.Value = (decimal)SDOHelper.Read(oRecord, "BALANCE");

                    trialBalanceValue.GroupingTag = NominalAccountIsVATAccount(trialBalanceValue.Reference) ? "VAT" : "";

                    trialBalanceList.Add(trialBalanceValue);

                    hasRecord = oRecord.MoveNext();
                }
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                WrapUp();
            }
        }

        /// <summary>
        /// True only for 2200 to 2299 inclusive, except 2202, 2203 and 2204. For example, "2201"
        /// gives true, "2203" gives false, and "4000" fails the upper bound check and gives false.
        /// </summary>
        private bool NominalAccountIsVATAccount(string accountRef)
        {
            var accountRefInt = accountRef.ToInt();
            if (accountRefInt > 2299)
            {
                return false;
            }

            if (accountRefInt < 2200)
            {
                return false;
            }

            //the following have no vat codes even though they are in the range 2200-2299
            if (accountRefInt == 2202)
            {
                return false;
            }

            if (accountRefInt == 2203)
            {
                return false;
            }

            if (accountRefInt == 2204)
            {
                return false;
            }

            return true;
        }
    }
}

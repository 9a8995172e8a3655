/*
 * Imports nominal (chart-of-accounts) records one at a time, saving each through the entity's
 * Update. Each account that updates successfully goes to SetControlAccount, which counts it in
 * recordCounter. If the account is a control account, SetControlAccount stores that running count
 * in the matching field of control-data record 1 and records the type and reference in
 * MigratedEntityCache. The counter lives on the instance, so one importer has to see all accounts
 * in order, and the control numbers are the 1-based positions among the successfully updated
 * accounts.
 */
using System;
using System.Globalization;
using Sage.UK.ZALVADOR.S50.Migration.Common;


namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportCOA : ImporterBase, IImporter2
    {
        /// <summary>
        /// Counts accounts that Update accepted. It is incremented before the control-type check,
        /// so ordinary accounts also advance it. For example, if the third accepted account is a
        /// debtors control, DebtorsNo becomes 3.
        /// </summary>
        private int recordCounter;
        /// <summary>
        /// One control-data object is reused for every account and disposed with the importer.
        /// </summary>
        private readonly S50ControlData _controlData = new S50ControlData();
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                _controlData.Dispose();
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        private void SetControlAccount(S50NominalAccount account)
        {
            recordCounter++;

            // A type of zero is treated as an ordinary account, so the method returns after
            // counting it.
            if (account.ControlAccountType == 0)
            {
                return;
            }

            string accountReference = account.AccountRef;
            string accountName = account.Name;
            int controlAccountNumber = recordCounter;

            // Record 1 is read before a single field is set, so Write(1) puts back every other
            // stored field unchanged.
            _controlData.Read(1);

            // A value that matches none of the cases below sets no field, but the record is still
            // written and the type is still cached and logged.
            var controlAccountType = (SageMigration.SdoControlTypes)account.ControlAccountType;
            
            switch (controlAccountType)
            {
                case SageMigration.SdoControlTypes.DebtorsControl:
                    _controlData.DebtorsNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.CreditorsControl:
                    _controlData.CreditorsNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.DefaultBank:
                    _controlData.DefbankNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.VATonSales:
                    _controlData.StaxNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.VATonPurchase:
                    _controlData.PtaxNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.SalesDiscount:
                    _controlData.SdiscountNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.PurchaseDiscount:
                    _controlData.PdiscountNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.RetainedEarnings:
                    _controlData.PlyearacNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.DefaultSales:
                    _controlData.DefsalesNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.Accruals:
                    _controlData.AccrualsNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.Prepayments:
                    _controlData.PrepaymentsNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.BadDebts:
                    _controlData.BaddebtsNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.Mispostings:
                    _controlData.MispostingsNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.Suspense:
                    _controlData.SuspenseNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.CreditCharges:
                    _controlData.DeffinanceNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.ExchangeRateVariance:
                    _controlData.DefrevalueNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.VATLiability:
                    _controlData.VatliabilityNo = controlAccountNumber;
                    break;
                case SageMigration.SdoControlTypes.ManualAdjustments:
                    _controlData.ManualadjustmentsNo = controlAccountNumber;
                    break;
            }

            _controlData.Write(1);

            // Records which account reference fills each control role for later lookups through
            // MigratedEntityCache.
            MigratedEntityCache.MigratedControlAccounts.Add(controlAccountType, accountReference);
            Status.Info(StatusArea.ControlAccounts, string.Format(CultureInfo.InvariantCulture, "Added control account {0}, {1} => {2}", accountReference, accountName, controlAccountType.GetName()), detailLevel: MessageDetailLevel.DetailOnly);
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            try
            {
                // The using block disposes the deserialized account once this record is done.
                using (var nominalAccount = source as S50NominalAccount)
                {
                    if (nominalAccount == null)
                    {
                        return LogError("Deserialization");
                    }

                    // Any value other than exactly "N", including null, zeroes the balance before
                    // the account is saved.
                    if (nominalAccount.BalanceTransactionsExported != "N")
                    {
                        nominalAccount.Balance = 0;
                    }

                    // If Update returns false, the account is neither counted nor logged, and
                    // Import still returns true.
                    if (nominalAccount.Update())
                    {
                        SetControlAccount(nominalAccount);
                    }

                    Status.Update("Importing Nominal Accounts", nominalAccount.AccountRef);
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
        /// Reports message 8700 in the Nominal area and always returns false.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.Nominal, string.Format(Status.GetMessageString(8700), message), 8700, currentRef, ex);
            return false;
        }
    }
}

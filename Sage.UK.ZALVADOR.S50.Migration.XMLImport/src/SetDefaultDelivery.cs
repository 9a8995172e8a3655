namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System.Collections.Generic;

    /// <summary>
    /// This class sets the default delivery address for each customer
    /// </summary>
    public class SetDefaultDelivery
    {
        /// <summary>
        /// Static and never cleared, so account references collected on one call still count as
        /// having a default on later calls.
        /// </summary>
        private static readonly List<string> DefaultFlags = new List<string>();

        /// <summary>
        /// To rebuild the default delivery for customers
        /// </summary>
        public static void RebuilDefaultDelivery()
        {

             // The first pass collects every account that already has a default address; the
             // second pass gives a default to the rest.
             var addDeliveryAddress = new S50SalesDeliveryAddress();
             addDeliveryAddress.MoveFirst();

             // A do/while loop reads the current record before MoveNext, so it assumes MoveFirst
             // found at least one record.
             do
             {
                 if (addDeliveryAddress.DefaultRef == 1)
                 {
                     if (!DefaultFlags.Contains(addDeliveryAddress.AccountRef))
                     {
                         DefaultFlags.Add(addDeliveryAddress.AccountRef);
                     }
                 }
             }
             while (addDeliveryAddress.MoveNext());

             addDeliveryAddress.MoveFirst();

             do
             {
                 // The first type 2 address on an account with no default is marked as its default,
                 // and the account is then recorded so it gets only one default.
                 if (addDeliveryAddress.AddressType == 2)
                 {
                     if (!DefaultFlags.Contains(addDeliveryAddress.AccountRef))
                     {
                         addDeliveryAddress.Edit();
                         addDeliveryAddress.DefaultRef = 1;
                         addDeliveryAddress.Update();
                         DefaultFlags.Add(addDeliveryAddress.AccountRef);
                     }
                 }
             }
             while (addDeliveryAddress.MoveNext());

             addDeliveryAddress.Dispose();
             addDeliveryAddress = null;
        }
    }
}

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport.Validators
{
    using System.Collections.Generic;
    using Common;

    /// <summary>
    /// This class checks whether the right kind of Sage50 is installed in the client system and whether the same is running.
    /// </summary>
    public class Sage50InstalledScan : PluginSelectionScanBase
    {
        /// <summary>
        /// Gets the name of the product.
        /// </summary> 
        private string ProductName { get; }

        /// <summary>
        /// Initializes a new instance of the <see cref="Sage50InstalledScan" /> class.
        /// </summary>
        /// <param name="productName">The product name.</param> 
        public Sage50InstalledScan(string productName)
        {
            this.ProductName = productName;
        }

        /// <summary>
        /// Checks whether the product is running or not and the accordingly returns the list of messages. 
        /// </summary>
        /// <returns>Returns the list of messages.</returns>
        public override List<string> Scan()
        {
            // Only installation is checked here, for AccountsV24; running instances are not looked
            // for.
            if (!Sage50Launcher.IsSage50AccountsGuidInstalled(Sage50Launcher.SupportedAccountsVersionNumber.AccountsV24))
            {
                // The message text is fixed in English here rather than taken from the resource
                // file.
                var message = string.Format("{0} needs to be installed before running the migration.", ProductName);
                base.AddToList(message);
            }

            return _listOfItems;
        }
    }
}

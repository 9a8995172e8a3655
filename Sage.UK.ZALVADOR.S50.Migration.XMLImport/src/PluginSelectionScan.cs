namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System.Collections.Generic;
    using System.Diagnostics;
    using Common;
    using Common.Resources;
    using Validators;

    /// <summary>
    /// This class checks whether the right kind of product is installed in the client system and whether the same is running.
    /// </summary>
    public class PluginSelectionScan : PluginSelectionScanBase
    {
        /// <summary>
        /// Gets the name of the product.
        /// </summary> 
        private string ProductName { get; }

        /// <summary>
        /// Initializes a new instance of the <see cref="PluginSelectionScan" /> class.
        /// </summary>
        /// <param name="productName">The product name.</param> 
        public PluginSelectionScan(string productName)
        { 
            ProductName = productName;
        }

        /// <summary>
        /// Checks whether the product is running or not and the accordingly returns the list of messages. 
        /// </summary>
        /// <returns>Returns the list of messages.</returns>
        public override List<string> Scan()
        {
            // When the product is not installed, the scan returns straight away, so the running
            // check is skipped and only one message is produced.
            if (!CheckThatSage50IsInstalled())
            {
                string message = ResourceUtil.GetString("Validation_ApplicationNotInstalled");
                AddToList(string.Format(message, ProductName));
                return _listOfItems;
            }

            // Not being installed and running are reported separately; running is only checked
            // once installation is confirmed.
            if (CheckThatSage50IsRunning())
            {
                string message = ResourceUtil.GetString("Validation_ApplicationRunning");
                AddToList(string.Format(message, ProductName));
            }

            return _listOfItems;
        }

        /// <summary>
        /// Checks to see if the right version of Sage 50 is running as the same version in which the software was installed.
        /// </summary>
        /// <returns> Returns whether the application is running or not. </returns>
        private bool CheckThatSage50IsRunning()
        {                       
            // Matches any process named SBDDesktop, whatever its version.
            return Process.GetProcessesByName("SBDDesktop").Length > 0;
        }

        /// <summary>
        /// Checks to see if the right version of Sage 50 is installed in the client system.
        /// </summary>
        /// <returns> Returns whether the application is installed or not. </returns>     
        private bool CheckThatSage50IsInstalled()
        {
            // Installation is checked only for the AccountsV24 version, the same version the
            // FenveTec interop is built against.
            return Sage50Launcher.IsSage50AccountsGuidInstalled(Sage50Launcher.SupportedAccountsVersionNumber.AccountsV24);
        }
    }
}

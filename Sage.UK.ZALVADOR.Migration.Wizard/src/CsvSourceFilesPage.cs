using System;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    ///     Lets the user choose a CSV transactions file using the browse button.
    /// </summary>
    public abstract partial class CsvSourceFilesPage : MigrationPage
    {
        /// <summary>
        /// The first filter matches names ending in "csv" with no dot required, so "datacsv" is
        /// listed as well.
        /// </summary>
        private const string CsvFileFilter = "CSV Files (*csv)|*csv|All files (*.*)|*.*";

        protected string SelectedFile = string.Empty;

        private readonly ToolTip _csvTransactionsTextBoxToolTip;

        /// <summary>
        ///     Represents the title of the migration page.
        /// </summary>
        protected abstract string _PageTitle { get; }

        /// <summary>
        ///     Represents the page description
        /// </summary>
        protected abstract string _PageDescription { get; }

        /// <summary>
        ///     Represents the label of the file
        /// </summary>
        protected abstract string _FileLabel { get; }

        /// <summary>
        ///     Represents the page conclusion
        /// </summary>
        protected abstract string _PageConclusion { get; }

        /// <summary>
        ///     Represents the description shown in the browse dialog.
        /// </summary>
        protected abstract string _BrowseToDescription { get; }

        /// <summary>
        /// The abstract properties are read from the base constructor, so overrides must not depend
        /// on fields set in a derived constructor, which have not run yet.
        /// </summary>
        public CsvSourceFilesPage()
        {
            InitializeComponent();
            _csvTransactionsTextBoxToolTip = new ToolTip();
            PageTitle = _PageTitle;
            lblIntroRunReport.Text = _PageDescription;
            lblTransactionsFile.Text = _FileLabel;
            lblTransactionsLeaveBlank.Text = _PageConclusion;
            txtTransactions.Focus();
        }

        /// <summary>
        /// Moves the caret to the end of the path, where the file name is, instead of selecting the
        /// text; an empty box is left alone.
        /// </summary>
        private void SelectTransactionsText()
        {
            if (txtTransactions.TextLength > 0)
                txtTransactions.SelectionStart = txtTransactions.TextLength;
        }

        /// <summary>
        ///     Returns a CsvSourceFilesModel object, containing the information that handler needs to determine what the source
        ///     plugin is asking for.
        /// </summary>
        /// <returns></returns>
        public override IPageContent GetContent()
        {
            // The file name is trimmed, so a box holding only spaces yields an empty name.
            return new CsvSourceFilesModel
            {
                PageName = PageName,
                TransactionsCsvFileName = txtTransactions.Text.Trim()
            };
        }

        public override void OnPageBegin()
        {
            SelectTransactionsText();
        }

        private void txtTransactions_Enter(object sender, EventArgs e)
        {
            SelectTransactionsText();
        }

        private void btnTransactionsBrowse_Click(object sender, EventArgs e)
        {
            BrowseDialog.BrowseToFile(txtTransactions, _BrowseToDescription, CsvFileFilter);
            SelectTransactionsText();
        }

        /// <summary>
        /// The tooltip repeats the full path because a long one may not fit in the box.
        /// </summary>
        private void txtTransactions_TextChanged(object sender, EventArgs e)
        {
            _csvTransactionsTextBoxToolTip.SetToolTip(txtTransactions, txtTransactions.Text);
            // SelectedFile keeps the untrimmed text, unlike the value passed on by GetContent.
            SelectedFile = txtTransactions.Text;
        }
    }
}

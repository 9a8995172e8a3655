/*
 * Shows a source and a target trial balance side by side in two grids and flags where they
 * disagree. The constructor first builds group tags from the mapper, so that each source account
 * and the target accounts it maps to share one "T{n}" tag. It then fills both grids, tagging each
 * row and appending a bold Total row. CheckBalances nets each tag's source values against its
 * target values, and any tag that does not net to zero gets a cross in both grids and turns on the
 * mismatch banner. Entering a row in either grid selects the rows with the same tag in the other
 * grid; two flags control when that happens.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public partial class frmTrialBalances : Form
    {
        /// <summary>
        /// Used both as the Name text and as the Tag of the grand total row in each grid, so the
        /// total rows of the two grids are netted against each other like any other group.
        /// </summary>
        private const string TotalTag = "Total";

        /// <summary>
        /// Maps a zero-padded source reference to its group tag; PopulateGrid looks source rows up
        /// here by their Reference.
        /// </summary>
        private readonly Dictionary<string, string> SourceTags = new Dictionary<string, string>();
        /// <summary>
        /// Maps a target account number to its group tag; a target account keeps the first tag it
        /// is given.
        /// </summary>
        private readonly Dictionary<string, string> TargetTags = new Dictionary<string, string>();
        private readonly List<string> UnbalancedTagList = new List<string>();
        /// <summary>
        /// Filled once by CheckBalances with every tag whose source and target sums differ;
        /// ItBalances reads it afterwards.
        /// </summary>
        private readonly IGenericMapper _mapping;
        
        /// <summary>
        /// Set after the Total rows are highlighted at start-up, so the first RowEnter on the
        /// source grid does not replace that highlight; the handler clears it again.
        /// </summary>
        private bool _disallowGetFocusRowSelect;
        /// <summary>
        /// Re-entry guard for the RowEnter handlers. It is false while one grid is highlighting the
        /// other.
        /// </summary>
        private bool _allowManualRowSelect = true;
        /// <summary>
        /// Each of these is true when that grid's total debit equals its total credit; PopulateGrid
        /// writes them through its out parameter.
        /// </summary>
        private bool _sourceTotalsMatch = true;
        private bool _targetTotalsMatch = true;

        private bool ItBalances
        {
            get
            {
                return UnbalancedTagList.Count == 0;
            }
        }

        /// <summary>
        /// The steps must run in this order: tags before PopulateGrid (rows take their Tag from the
        /// dictionaries), PopulateGrid before CheckBalances (which reads row tags and values), and
        /// CheckBalances before MarkUnbalancedRows and ItBalances.
        /// </summary>
        public frmTrialBalances(IEntityProvider sourceTrialBalanceList, IEntityProvider targetTrialBalanceList, IGenericMapper mapping, string sourceName, string targetName)
        {
            _mapping = mapping;

            InitializeComponent();
            BannerSource.Text = sourceName + " Trial Balance";
            BannerTarget.Text = targetName + " Trial Balance";
            
            GenerateTags();

            // Each Format call adds the five columns, so it must come before rows are added.
            FormatSourceGrid();
            FormatTargetGrid();

            PopulateGrid(sourceTrialBalanceList, TrialBalanceSourceGrid, SourceTags, out _sourceTotalsMatch);
            PopulateGrid(targetTrialBalanceList, TrialBalanceTargetGrid, TargetTags, out _targetTotalsMatch);
            CheckBalances();
            MarkUnbalancedRows();

            // The grids may select a row by default while filling; clearing both means only the
            // highlighting chosen below is visible.
            TrialBalanceSourceGrid.ClearSelection();
            TrialBalanceTargetGrid.ClearSelection();

            MarkTrialBalanceAsValid(ItBalances);

            // When balanced, the two Total rows are shown together; otherwise the first source row
            // is selected so the user starts at the top.
            if (ItBalances)
            {
                HighlightRow(TrialBalanceSourceGrid, TotalTag);
                HighlightRow(TrialBalanceTargetGrid, TotalTag);
                
                _disallowGetFocusRowSelect = true;
            }
            else
            {
                SelectFirstRow();
            }
        }

        /// <summary>
        /// Gives the same "T{n}" tag to a source account and to the target accounts it maps to. For
        /// example, if sources A and B both map to target X, A finds X untagged, bumps the counter
        /// to 1 and tags both A and X with T1. B then finds X already tagged, so the counter stays
        /// at 1 and B also gets T1.
        /// </summary>
        private void GenerateTags()
        {
            int currentTag = 0;

            var accountPaddingSize = CalculateAccountPaddingSize();

            // Indexes the mapper's options by the key of each mapped target, keeping the first
            // option for each key.
            var sourceToTargetMapping = new Dictionary<string, IIndexItem>();
            foreach (var mapping in _mapping.Mappings)
            {
                if (!sourceToTargetMapping.ContainsKey(mapping.Value.Key))
                {
                    sourceToTargetMapping.Add(mapping.Value.Key, _mapping.OptionList.First(o => o.Key == mapping.Value.Key));
                }
            }

            foreach (var source in _mapping.FixedList)
            {
                string sourceIndex = source.Key;
                string paddedKey = PadKey(sourceIndex, accountPaddingSize);
                IIndexItem targetNode = _mapping.SelectedItem(sourceIndex);

                // The counter only moves when this source's selected target account has no tag
                // yet. Sources that share a target therefore share a number.
                if (!TargetTags.ContainsKey(targetNode.TagValue("AccountNumber")))
                {
                    currentTag++;
                }

                if (!SourceTags.ContainsKey(paddedKey))
                {
                    string tag = string.Format("T{0}", currentTag);
                    SourceTags.Add(paddedKey, tag);

                    // Tags the option with the same key as the selected target, plus any option
                    // whose non-blank GroupingTag equals the source's. Target accounts that
                    // already have a tag keep it.
                    foreach (var targetNodes in _mapping.OptionList)
                    {
                        string accountNumber = targetNodes.TagValue("AccountNumber");
                        if (targetNodes.Key == sourceToTargetMapping[targetNode.Key].Key && !TargetTags.ContainsKey(accountNumber))
                        {
                            TargetTags.Add(accountNumber, tag);
                        }

                        if (!targetNodes.TagValue("GroupingTag").IsBlank() && targetNodes.TagValue("GroupingTag") == source.TagValue("GroupingTag") &&
                            !TargetTags.ContainsKey(accountNumber))
                        {
                            TargetTags.Add(accountNumber, tag);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Returns the largest position of '-' across the source keys, or -1 when no key contains
        /// one; Max expects the list to hold at least one item.
        /// </summary>
        private int CalculateAccountPaddingSize()
        {
            return _mapping.FixedList.Max(item => item.Key.IndexOf('-'));
        }

        /// <summary>
        /// Prepends zeros until the part before the first '-' (or the whole key when there is none)
        /// is at least maxAccountLength long. The minimum length is 4. For example, "12" becomes
        /// "0012" and "12-A" becomes "0012-A", while "12345" is left unchanged.
        /// </summary>
        private string PadKey(string key, int maxAccountLength)
        {
            string paddedKey = key;

            if (maxAccountLength < 4)
            {
                maxAccountLength = 4;
            }

            if (paddedKey.IndexOf('-') != -1)
            {
                while (paddedKey.IndexOf('-') < maxAccountLength)
                {
                    paddedKey = "0" + paddedKey;
                }
            }
            else
            {
                while (paddedKey.Length < maxAccountLength)
                {
                    paddedKey = "0" + paddedKey;
                }
            }

            return paddedKey;
        }

        /// <summary>
        /// Nets rows by tag: each source row adds its debit minus credit and each target row
        /// subtracts its own. For example, if tag T1 has source rows with a debit of 100 and a
        /// credit of 40, and a target row with a debit of 60, the net is 60 - 60 = 0 and T1
        /// balances. Rows without a tag are ignored.
        /// </summary>
        private void CheckBalances()
        {
            var tbTotals = new Dictionary<string, decimal>();
            foreach (DataGridViewRow sourceRow in TrialBalanceSourceGrid.Rows)
            {
                if (sourceRow.Tag != null)
                {
                    var sourceTag = sourceRow.Tag.ToString();
                    if (!tbTotals.ContainsKey(sourceTag))
                    {
                        tbTotals.Add(sourceTag, 0);
                    }
                    tbTotals[sourceTag] = tbTotals[sourceTag] + ValueFromRow(sourceRow);
                }
            }

            foreach (DataGridViewRow targetRow in TrialBalanceTargetGrid.Rows)
            {
                if (targetRow.Tag != null)
                {
                    var targetTag = targetRow.Tag.ToString();
                    if (!tbTotals.ContainsKey(targetTag))
                    {
                        tbTotals.Add(targetTag, 0);
                    }
                    tbTotals[targetTag] = tbTotals[targetTag] - ValueFromRow(targetRow);
                }
            }

            // Any tag with a non-zero remainder is unbalanced, and that includes the Total tag.
            foreach (KeyValuePair<string, decimal> value in tbTotals)
            {
                if (value.Value != 0)
                {
                    UnbalancedTagList.Add(value.Key);
                }
            }
        }

        /// <summary>
        /// Puts a cross icon on every row, in either grid, whose tag was found to be unbalanced.
        /// </summary>
        private void MarkUnbalancedRows()
        {
            foreach (DataGridViewRow sourceRow in TrialBalanceSourceGrid.Rows)
            {
                if (sourceRow.Tag != null && UnbalancedTagList.Contains(sourceRow.Tag.ToString()))
                {
                    MarkRowAsInvalid(sourceRow);
                }
            }

            foreach (DataGridViewRow targetRow in TrialBalanceTargetGrid.Rows)
            {
                if (targetRow.Tag != null && UnbalancedTagList.Contains(targetRow.Tag.ToString()))
                {
                    MarkRowAsInvalid(targetRow);
                }
            }
        }

        private void FormatSourceGrid()
        {
            FormatGrid(TrialBalanceSourceGrid);
            // This must run after FormatGrid, because it overrides the Ref width of 80 that
            // FormatGrid sets.
            TrialBalanceSourceGrid.Columns[(int)GridColumns.RefColumn].Width = 65;
        }

        private void FormatTargetGrid()
        {
            FormatGrid(TrialBalanceTargetGrid);
            TrialBalanceTargetGrid.Columns[(int)GridColumns.RefColumn].Width = 40;
        }
        
        /// <summary>
        /// Columns are added in the order of the GridColumns enum, which every index lookup in this
        /// class relies on.
        /// </summary>
        private void FormatGrid(DataGridView trialBalanceGrid)
        {
            var sageTheme = new SageBranding();
            sageTheme.ApplyTheme(trialBalanceGrid);

            trialBalanceGrid.MultiSelect = true;

            trialBalanceGrid.Columns.Add(new DataGridViewImageColumn());
            trialBalanceGrid.Columns.Add(new DataGridViewTextBoxColumn());
            trialBalanceGrid.Columns.Add(new DataGridViewTextBoxColumn());
            trialBalanceGrid.Columns.Add(new DataGridViewTextBoxColumn());
            trialBalanceGrid.Columns.Add(new DataGridViewTextBoxColumn());

            trialBalanceGrid.Columns[(int)GridColumns.RefColumn].HeaderText = "Ref";
            trialBalanceGrid.Columns[(int)GridColumns.NameColumn].HeaderText = "Name";
            trialBalanceGrid.Columns[(int)GridColumns.DebitColumn].HeaderText = "Debit";
            trialBalanceGrid.Columns[(int)GridColumns.CreditColumn].HeaderText = "Credit";

            trialBalanceGrid.Columns[(int)GridColumns.IconColumn].Width = 20;
            trialBalanceGrid.Columns[(int)GridColumns.RefColumn].Width = 80;
            trialBalanceGrid.Columns[(int)GridColumns.NameColumn].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            trialBalanceGrid.Columns[(int)GridColumns.DebitColumn].Width = 80;
            trialBalanceGrid.Columns[(int)GridColumns.CreditColumn].Width = 80;

            trialBalanceGrid.Columns[(int)GridColumns.IconColumn].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            trialBalanceGrid.Columns[(int)GridColumns.DebitColumn].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            trialBalanceGrid.Columns[(int)GridColumns.DebitColumn].HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight;
            trialBalanceGrid.Columns[(int)GridColumns.CreditColumn].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            trialBalanceGrid.Columns[(int)GridColumns.CreditColumn].HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight;
            
            // With sorting turned off, rows stay in the order they were added, so the Total row
            // stays last and row indexes stay stable.
            foreach (DataGridViewColumn column in trialBalanceGrid.Columns)
            {
                column.SortMode = DataGridViewColumnSortMode.NotSortable;
            }
        }

        /// <summary>
        /// Adds one row per entity whose record is a trial balance value, then a Total row. The
        /// Total row is therefore always the last row, which BalancesMatch and SelectFinalRow rely
        /// on.
        /// </summary>
        private void PopulateGrid(IEntityProvider trialBalanceList, DataGridView trialBalanceGrid, Dictionary<string, string> tags, out bool totalsMatch)
        {
            decimal totalDebit=0;
            decimal totalCredit=0;

            // On an empty grid this loop has no rows to touch.
            MarkAllRowsAsValid(trialBalanceGrid);

            foreach (IIndexItem index in trialBalanceList.ListOfKeys())
            {
                string key = index.Key;
                var trialBalanceValue = trialBalanceList.GetEntity(key).Record as ITrialBalanceValue;
                if (trialBalanceValue != null)
                {
                    string debitValue;
                    string creditValue;

                    FormatValues(trialBalanceValue.Value, out debitValue, out creditValue);

                    var rowIndex = trialBalanceGrid.Rows.Add(
                        BlankImage(),
                        trialBalanceValue.Reference.Trim(),
                        trialBalanceValue.Name,
                        debitValue,
                        creditValue);

                    // The lookup uses the untrimmed Reference, so it has to match the dictionary
                    // key exactly; rows with no match are left without a Tag.
                    if (tags.ContainsKey(trialBalanceValue.Reference))
                    {
                        trialBalanceGrid.Rows[rowIndex].Tag = tags[trialBalanceValue.Reference];
                    }

                    // A positive value adds to the debit total and a negative value adds its
                    // absolute amount to the credit total. For example, values 50 and -30 give a
                    // debit of 50 and a credit of 30.
                    totalDebit += trialBalanceValue.Value > 0 ? trialBalanceValue.Value : 0;
                    totalCredit += trialBalanceValue.Value < 0 ? trialBalanceValue.Value * -1 : 0;
                }
            }

            int totalRowIndex = trialBalanceGrid.Rows.Add(BlankImage(), "-", TotalTag, FormatCurrency(totalDebit), FormatCurrency(totalCredit));
            DataGridViewRow totalRow = trialBalanceGrid.Rows[totalRowIndex];
            totalRow.Tag = TotalTag;

            totalRow.DefaultCellStyle.Font = new Font("Segoe UI", 8F, FontStyle.Bold);

            totalsMatch = totalDebit == totalCredit;
            
            trialBalanceGrid.Update();
            trialBalanceGrid.Refresh();
        }
        
        /// <summary>
        /// Puts a positive amount in the debit string and the absolute value of a negative amount
        /// in the credit string. A zero amount leaves both strings empty.
        /// </summary>
        private void FormatValues(decimal amount, out string plusValue, out string minusValue)
        {
            plusValue = string.Empty;
            minusValue = string.Empty;

            if (amount > 0)
            {
                plusValue = FormatCurrency(amount);
                return;
            }

            if (amount < 0)
            {
                minusValue = FormatCurrency(amount * -1);
            }
        }
        
        /// <summary>
        /// Formats with two decimals and group separators from the current culture, for example
        /// 1234567.5 becomes "1,234,567.50" under an English culture.
        /// </summary>
        private string FormatCurrency(decimal amount)
        {
            return string.Format("{0:###,###,###,##0.00}", amount);
        }
        
        private bool RowTagsMatch(DataGridViewRow row, string tagValue)
        {
            return row.Tag != null && row.Tag.ToString() == tagValue;
        }

        /// <summary>
        /// Selects, in the target grid, the rows mapped to the given source row, or the target
        /// Total row if the given row is the source total.
        /// </summary>
        private void SelectTargetRows(DataGridViewRow row)
        {
            if (RowTagsMatch(row, TotalTag))
            {
                HighlightRow(TrialBalanceTargetGrid, TotalTag);
            }
            else
            {
                string sourceId = IdFromRow(row);
                var targetIds = IdsMappedToSource(sourceId);
                HighlightRow(TrialBalanceTargetGrid, targetIds);
            }
        }

        private void SelectSourceRows(DataGridViewRow row)
        {
            if (RowTagsMatch(row, TotalTag))
            {
                HighlightRow(TrialBalanceSourceGrid, TotalTag);
            }
            else
            {
                string targetId = IdFromRow(row);
                var sourceIds = IdsMappedToTarget(targetId);
                HighlightRow(TrialBalanceSourceGrid, sourceIds);
            }
        }

        /// <summary>
        /// Selects every row linked to the ids and scrolls so that the lowest-index selected row is
        /// shown first. Column 1 is used because the icon column is column 0.
        /// </summary>
        private void HighlightRow(DataGridView trialBalanceGrid, List<string> listOfIds)
        {
            int topRow = -1;
            trialBalanceGrid.ClearSelection();
            foreach (var row in RowsLinkedToId(trialBalanceGrid, listOfIds))
            {
                row.Selected = true;
                if(topRow == -1 || topRow > row.Index)
                    topRow = row.Index;
            }

            if (topRow >= 0)
            {
                trialBalanceGrid.FirstDisplayedCell = trialBalanceGrid[1, topRow];
            }
            trialBalanceGrid.Update();
            trialBalanceGrid.Refresh();
        }

        /// <summary>
        /// Selects every row whose Tag equals tagValue and scrolls to the first of them. A blank
        /// tag leaves the current selection untouched.
        /// </summary>
        private void HighlightRow(DataGridView trialBalanceGrid, string tagValue)
        {
           if (tagValue.IsBlank())
                return;

            int topRow = -1;
            trialBalanceGrid.ClearSelection();
            foreach (DataGridViewRow row in trialBalanceGrid.Rows)
            {
                if (RowTagsMatch(row, tagValue))
                {
                    row.Selected = true;
                    if (topRow == -1 || topRow > row.Index)
                        topRow = row.Index;
                }
            }

            if (topRow >= 0)
            {
                trialBalanceGrid.FirstDisplayedCell = trialBalanceGrid[1, topRow];
            }
            trialBalanceGrid.Refresh();
        }

        /// <summary>
        /// Matches ids to rows by comparing normalized Ref values. Processing stops at the first
        /// blank id, so ids after it are not looked at.
        /// </summary>
        private List<DataGridViewRow> RowsLinkedToId(DataGridView trialBalanceGrid, List<string> listOfIds)
        {
            var rows = new List<DataGridViewRow>();

            if (listOfIds == null)
                return rows;

            foreach (var id in listOfIds)
            {
                if (string.IsNullOrWhiteSpace(id))
                {
                    break;
                }

                foreach (DataGridViewRow row in trialBalanceGrid.Rows)
                {
                    string valueFromId = ExtractNominalAccountValue(id);
                    string valueFromRow = ExtractNominalAccountValue(row.Cells[(int)GridColumns.RefColumn].Value.ToString());

                    if (valueFromId == valueFromRow && !valueFromId.IsBlank())
                    {
                        rows.Add(row);
                    }
                }
            }

            return rows;
        }
        
        /// <summary>
        /// Values containing '-' are returned as they are. Other values go through ToInt and ToStr,
        /// and if either throws, the result is an empty string.
        /// </summary>
        private string ExtractNominalAccountValue(string account)
        {
            try
            {
                if (account.Contains("-"))
                {
                    return account;
                }
                return account.ToInt().ToStr();
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }
        
        /// <summary>
        /// Collects, without duplicates, the AccountNumber of every target that the mapper maps
        /// from sourceId.
        /// </summary>
        private List<string> IdsMappedToSource(string sourceId)
        {
            var ids = new List<string>();

            foreach (var mapPair in _mapping.Mappings)
            {
                var sourceMapNode = mapPair.Key;
                var targetMapNode = mapPair.Value;

                if (sourceMapNode.Key == sourceId && targetMapNode.HasTag("AccountNumber"))
                {
                    var targetAccountNumber = targetMapNode.TagValue("AccountNumber");
                    if (!ids.Contains(targetAccountNumber))
                    {
                        ids.Add(targetAccountNumber);
                    }
                }
            }
            return ids;
        }

        /// <summary>
        /// Works the other way round: it collects, without duplicates, the source keys whose mapped
        /// target's normalized AccountNumber equals the normalized targetId.
        /// </summary>
        private List<string> IdsMappedToTarget(string targetId)
        {
            string targetIdToMatch = ExtractNominalAccountValue(targetId);
            var sourceIds = new List<string>();

            foreach (var mapPair in _mapping.Mappings)
            {
                var sourceMapNode = mapPair.Key;
                var targetMapNode = mapPair.Value;

                if (targetMapNode.HasTag("AccountNumber"))
                {
                    var accountNumber = targetMapNode.TagValue("AccountNumber");
                    var targetAccountNumber = ExtractNominalAccountValue(accountNumber);

                    if (targetAccountNumber == targetIdToMatch && !targetAccountNumber.IsBlank())
                    {
                        var sourceValueId = sourceMapNode.Key;
                        if (!sourceIds.Contains(sourceValueId))
                        {
                            sourceIds.Add(sourceValueId);
                        }
                    }
                }
            }
            return sourceIds;
        }

        /// <summary>
        /// Re-checks the balance through the mappings rather than the tags. For each target row, it
        /// adds up the values of its linked source rows and crosses out both sides when the sum
        /// differs from the target value.
        /// </summary>
        private bool BalancesMatch()
        {
            var isUnbalanced = false;

            var listOfAssociatedRows = new List<DataGridViewRow>();

            MarkAllRowsAsValid(TrialBalanceSourceGrid);
            MarkAllRowsAsValid(TrialBalanceTargetGrid);
            
            foreach (DataGridViewRow row in TrialBalanceTargetGrid.Rows)
            {
                decimal calculatedValue = 0;
                decimal targetValue = ValueFromRow(row);

                string id = IdFromRow(row);
                if (!string.IsNullOrWhiteSpace(id))
                {
                    List<string> sourceIds = IdsMappedToTarget(id);

                    List<DataGridViewRow> associatedSourceRows = RowsLinkedToId(TrialBalanceSourceGrid, sourceIds);
                    foreach (var associatedSourceRow in associatedSourceRows)
                    {
                        calculatedValue += ValueFromRow(associatedSourceRow);
                        if (!listOfAssociatedRows.Contains(associatedSourceRow))
                        {
                            listOfAssociatedRows.Add(associatedSourceRow);
                        }
                    }

                    if (calculatedValue != targetValue)
                    {
                        isUnbalanced = true;
                        MarkRowAsInvalid(row);
                        foreach (var associatedSourceRow in associatedSourceRows)
                        {
                            MarkRowAsInvalid(associatedSourceRow);
                        }
                    }
                }
            }

            // Source rows that no target row is linked to are crossed out when their debit minus
            // credit is positive.
            foreach (DataGridViewRow listedRow in TrialBalanceSourceGrid.Rows)
            {
                if (!listOfAssociatedRows.Contains(listedRow))
                {
                    if (ValueFromRow(listedRow) > 0)
                    {
                        isUnbalanced = true;
                        MarkRowAsInvalid(listedRow);
                    }
                }
            }

            // The Total row is the last row, so a grid whose own debits and credits differ has its
            // total crossed out.
            if (!_sourceTotalsMatch)
            {
                isUnbalanced = true;
                var mismatchedRow = TrialBalanceSourceGrid.Rows[TrialBalanceSourceGrid.Rows.Count - 1];
                MarkRowAsInvalid(mismatchedRow);
            }

            if (!_targetTotalsMatch)
            {
                isUnbalanced = true;
                var mismatchedRow = TrialBalanceTargetGrid.Rows[TrialBalanceTargetGrid.Rows.Count - 1];
                MarkRowAsInvalid(mismatchedRow);
            }

            MarkTrialBalanceAsValid(!isUnbalanced);
            return !isUnbalanced;
        }

        static string IdFromRow(DataGridViewRow row)
        {
            if (row == null)
            {
                return string.Empty;
            }
            return row.Cells[(int)GridColumns.RefColumn].Value.ToString();
        }

        /// <summary>
        /// Returns debit minus credit parsed back from the cell text; a blank cell parses as 0. For
        /// example, a debit of "1,200.00" with an empty credit gives 1200.
        /// </summary>
        static decimal ValueFromRow(DataGridViewRow row)
        {
            if (row == null)
            {
                return 0;
            }
            return ValueFromString(row.Cells[(int)GridColumns.DebitColumn].Value.ToString()) -
                        ValueFromString(row.Cells[(int)GridColumns.CreditColumn].Value.ToString());
        }

        private static decimal ValueFromString(string stringValue)
        {
            decimal value;
            if (!Decimal.TryParse(stringValue, out value))
            {
                return 0;
            }
            return value;
        }

        private void MarkAllRowsAsValid(DataGridView trialBalanceGrid)
        {
            foreach (var row in trialBalanceGrid.Rows)
            {
                MarkRowAsValid((DataGridViewRow) row);
            }
        }
        
        /// <summary>
        /// A 1x1 bitmap fills the image column for rows with no icon, giving each image cell a
        /// value.
        /// </summary>
        private static Image BlankImage()
        {
            return new Bitmap(1, 1);
        }

        private void MarkRowAsInvalid(DataGridViewRow row)
        {
            row.Cells[(int)GridColumns.IconColumn].Value = imageList.Images["cross.png"];
        }

        private void MarkRowAsValid(DataGridViewRow row)
        {
            row.Cells[(int)GridColumns.IconColumn].Value = BlankImage();
        }

        /// <summary>
        /// Both icons use the cross image; in the balanced state the info icon and the grand totals
        /// note are shown instead.
        /// </summary>
        private void MarkTrialBalanceAsValid(bool valid)
        {
            picMatch.Image = imageList.Images["cross.png"];
            lblMatch.Visible = !valid;
            picMatch.Visible = !valid;

            picInfo.Visible = valid;
            GrandTotalsWarningLabel.Visible = valid;
        }
        
        /// <summary>
        /// Selects the first source row and scrolls to it, if any rows exist.
        /// </summary>
        private void SelectFirstRow()
        {
            if (TrialBalanceSourceGrid.Rows.Count > 0)
            {
                TrialBalanceSourceGrid.Rows[0].Selected = true;
                TrialBalanceSourceGrid.FirstDisplayedCell = TrialBalanceSourceGrid[1, 0];
            }
        }

        /// <summary>
        /// Selects the source Total row, which is always the last row, and scrolls to it.
        /// </summary>
        private void SelectFinalRow()
        {
            if (TrialBalanceSourceGrid.Rows.Count > 0)
            {
                TrialBalanceSourceGrid.Rows[TrialBalanceSourceGrid.Rows.Count-1].Selected = true;
                TrialBalanceSourceGrid.FirstDisplayedCell = TrialBalanceSourceGrid[1, TrialBalanceSourceGrid.Rows.Count - 1];
            }
        }

        /// <summary>
        /// Selecting a tagged source row highlights the target rows with the same tag. The flag is
        /// cleared on every call, so only the first entry after start-up is skipped.
        /// </summary>
        private void TrialBalanceSourceGrid_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            if(_allowManualRowSelect && !_disallowGetFocusRowSelect)
            {
                _allowManualRowSelect = false;
                var row = TrialBalanceSourceGrid.Rows[e.RowIndex];
                if (row.Tag != null)
                {
                    HighlightRow(TrialBalanceTargetGrid, row.Tag.ToString());
                }
                _allowManualRowSelect = true;
            }
            _disallowGetFocusRowSelect = false;
        }

        /// <summary>
        /// Mirrors the source handler, but it does not check the start-up flag.
        /// </summary>
        private void TrialBalanceTargetGrid_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            if (_allowManualRowSelect)
            {
                _allowManualRowSelect = false;
                var row = TrialBalanceTargetGrid.Rows[e.RowIndex];
                if (row.Tag != null)
                {
                    HighlightRow(TrialBalanceSourceGrid, row.Tag.ToString());
                }
                _allowManualRowSelect = true;
            }
        }
    }
}

/*
 * Shows the wizard's last page: a header, a body text and a grid of clickable links, all taken
 * from the completion screen of the plugin manager's target. The constructor sets Finished, which
 * makes the base class report Back and Cancel as Hidden, and it builds the grid's single fill
 * column. OnPageBegin loads the screen and adds one link row per completion item, storing the
 * item's position in the row's Tag. A click reads that Tag back to find the same item in
 * Screen.CompletionItems and calls Run on it. The mouse handlers show a hand cursor over tagged
 * rows and the default cursor elsewhere.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class FinalPage : MigrationPage
    {
        #region Fields

        /// <summary>
        /// Index of the only column, added by FormatActionsList; every link cell is placed in it.
        /// </summary>
        private const int ContentColumn = 0;

        private IContainer components;

        protected DataGridView grdResultLinks;

        protected LocalizedLabel lblCompletionScreenHeader;

        protected LocalizedLabel lblCompletionScreenBody;

        #endregion

        #region Public Properties

        /// <summary>
        /// Assigned only in OnPageBegin; the click handler indexes this object's CompletionItems,
        /// so it must be the same list that filled the grid.
        /// </summary>
        public ICompletionScreen Screen { get; private set; }

        #endregion

        #region - Public Methods -

        public FinalPage()
        {
            this.InitializeComponent();
            this.PageTitle = "#FinalPage_PageTitle#";
            this.NextButtonCaption = "#Button_Close#";
            // With Finished true, the base getters return Hidden for Back and Cancel whatever
            // state was stored for them.
            this.Finished = true;
            // Must follow InitializeComponent, because the grid does not exist before then.
            this.FormatActionsList();
        }

        #endregion

        #region - Private Methods -

        private void FormatActionsList()
        {
            SageFinalPageBranding finalPageBranding = new SageFinalPageBranding();
            // The theme is applied before the column is added.
            finalPageBranding.ApplyTheme(this.grdResultLinks);

            this.grdResultLinks.Columns.Add("Content", "Content");
            this.grdResultLinks.Columns[ContentColumn].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            this.grdResultLinks.Columns[ContentColumn].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
        }

        #endregion

        #region - Private Methods -

        /// <summary>
        /// Clears the grid first, so the position counter matches the row indexes; for example, the
        /// third item lands in row 2 with Tag 2, and the click handler uses that to look up the
        /// third item. A null list leaves the grid empty.
        /// </summary>
        private void PopulateScreenItems(List<ICompletionScreenItem> items)
        {
            this.grdResultLinks.Rows.Clear();

            if (items == null)
                return;

            var rowCount = 0;
            foreach (var item in items)
            {
                this.grdResultLinks.Rows.Add();
                // Replaces the default text cell of the new row with a link cell that shows the
                // item text.
                var cell = new DataGridViewLinkCell { Value = item.Text, LinkColor = Color.FromArgb(255, 37, 91, 199) };
                var row = this.grdResultLinks.Rows[rowCount];
                row.Cells[ContentColumn] = cell;
                row.Tag = rowCount++;
            }
        }

        #endregion

        #region - Event Handlers -

        /// <summary>
        /// Each guard returns early, which leaves the labels with their designer placeholder text
        /// and leaves the grid as it was.
        /// </summary>
        public override void OnPageBegin()
        {
            if (this.PluginManager == null)
                return;

            if (this.PluginManager.Target == null)
                return;

            if (this.PluginManager.Target.GetCompletionScreen() == null)
                return;

            this.Screen = this.PluginManager.Target.GetCompletionScreen();
            this.lblCompletionScreenHeader.Text = this.Screen.HeaderText;
            this.lblCompletionScreenBody.Text = this.Screen.BodyText;
            this.PopulateScreenItems(this.Screen.CompletionItems);
        }

        #endregion

        private void grdResultLinks_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // A RowIndex of -1 means the column header was clicked.
            if (e.RowIndex < 0)
                return;

            var row = this.grdResultLinks.Rows[e.RowIndex];

            if (row.Tag == null)
                return;

            // The Tag holds the boxed position set in PopulateScreenItems, and it is read back
            // through its string form.
            if (int.TryParse(row.Tag.ToString(), out var rowNumber))
            {
                var item = this.Screen.CompletionItems[rowNumber];

                if (item != null)
                {
                    item.Run();
                }
            }
        }

        /// <summary>
        /// Leaving any cell resets the cursor, so the hand does not stay after the pointer moves
        /// off a link.
        /// </summary>
        private void grdResultLinks_CellMouseLeave(object sender, DataGridViewCellEventArgs e)
        {
            this.Cursor = Cursors.Default;
        }

        private void grdResultLinks_CellMouseMove(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0)
            {
                this.Cursor = Cursors.Default;
                return;
            }

            var row = this.grdResultLinks.Rows[e.RowIndex];

            // Only populated rows carry a Tag, so only they get the hand cursor.
            this.Cursor = row.Tag != null ? Cursors.Hand : Cursors.Default;
        }

        /// <summary>
        /// Moves over empty grid space raise no cell event, so this hit test resets the cursor
        /// there.
        /// </summary>
        private void grdResultLinks_MouseMove(object sender, MouseEventArgs e)
        {
            var hitTestInfo = this.grdResultLinks.HitTest(e.X, e.Y);
            if (hitTestInfo.Type != DataGridViewHitTestType.Cell)
            {
                this.Cursor = Cursors.Default;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The grid's event handlers are attached here, so they take effect only once the
        /// constructor has called this method.
        /// </summary>
        private void InitializeComponent()
        {
            this.grdResultLinks = new System.Windows.Forms.DataGridView();
            this.lblCompletionScreenHeader = new Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects.LocalizedLabel();
            this.lblCompletionScreenBody = new Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects.LocalizedLabel();
            ((System.ComponentModel.ISupportInitialize)(this.grdResultLinks)).BeginInit();
            this.SuspendLayout();
            // 
            // grdResultLinks
            // 
            this.grdResultLinks.BackgroundColor = System.Drawing.Color.White;
            this.grdResultLinks.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.grdResultLinks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grdResultLinks.Location = new System.Drawing.Point(30, 97);
            this.grdResultLinks.Name = "grdResultLinks";
            this.grdResultLinks.Size = new System.Drawing.Size(844, 192);
            this.grdResultLinks.TabIndex = 2;
            this.grdResultLinks.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdResultLinks_CellClick);
            this.grdResultLinks.CellMouseLeave += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdResultLinks_CellMouseLeave);
            this.grdResultLinks.CellMouseMove += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.grdResultLinks_CellMouseMove);
            this.grdResultLinks.MouseMove += new System.Windows.Forms.MouseEventHandler(this.grdResultLinks_MouseMove);
            // 
            // lblCompletionScreenHeader
            // 
            this.lblCompletionScreenHeader.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCompletionScreenHeader.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCompletionScreenHeader.Location = new System.Drawing.Point(14, 13);
            this.lblCompletionScreenHeader.Name = "lblCompletionScreenHeader";
            this.lblCompletionScreenHeader.Size = new System.Drawing.Size(875, 23);
            this.lblCompletionScreenHeader.TabIndex = 3;
            this.lblCompletionScreenHeader.Text = "Completion Screen Header";
            this.lblCompletionScreenHeader.UseMnemonic = false;
            // 
            // lblCompletionScreenBody
            // 
            this.lblCompletionScreenBody.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCompletionScreenBody.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCompletionScreenBody.Location = new System.Drawing.Point(14, 47);
            this.lblCompletionScreenBody.Name = "lblCompletionScreenBody";
            this.lblCompletionScreenBody.Size = new System.Drawing.Size(875, 43);
            this.lblCompletionScreenBody.TabIndex = 4;
            this.lblCompletionScreenBody.Text = "Completion Screen Body";
            this.lblCompletionScreenBody.UseMnemonic = false;
            // 
            // FinalPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblCompletionScreenBody);
            this.Controls.Add(this.lblCompletionScreenHeader);
            this.Controls.Add(this.grdResultLinks);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "FinalPage";
            this.Size = new System.Drawing.Size(906, 408);
            ((System.ComponentModel.ISupportInitialize)(this.grdResultLinks)).EndInit();
            this.ResumeLayout(false);

        }
    }
}

/*
 * Shows one row per mapper in a captioned group box, filtered by a status filter, and sizes itself
 * to fit the rows it holds. The constructor stores the mappers and the filter, then builds the
 * rows. Whenever any row raises ResultsChanged, every row is discarded and rebuilt from the same
 * stored mapper sequence and filter. The change is then passed on to this control's own
 * subscribers. The sequence is kept as a reference and enumerated again on each rebuild, so a lazy
 * sequence is re-run every time.
 */
#region

using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class S50CAMappingResultGroupBox : UserControl
    {
        private IContainer components;
        private GroupBox groupBox;

        private MappingStatusFilter StatusFilter { get; set; }
        private IEnumerable<IGenericMapper> Mappers { get; set; }

        public event ResultsChangedEvent ResultsChanged;

        public S50CAMappingResultGroupBox(string boxCaption, IEnumerable<IGenericMapper> mappers,
            MappingStatusFilter statusFilter)
        {
            InitializeComponent();
            Mappers = mappers;
            groupBox.Text = boxCaption;
            StatusFilter = statusFilter;
            RefreshControl();
        }

        private void RefreshControl()
        {
            RemoveStatusItems();
            // Rows start 20 pixels down, and each added row returns a top 25 pixels further on;
            // three included mappers sit at 20, 45 and 70, and the fold returns 95.
            int top = Mappers.Where(IncludeItem)
                .Aggregate(20, AddNewStatusItem);

            SetControlHeight(top);
        }

        private void SetControlHeight(int lastItemTopCoordinate)
        {
            // With no rows the control collapses to zero height; otherwise 16 pixels are added
            // below the next free top, so the 95 from three rows gives a height of 111.
            Height = groupBox.Controls.Count == 0 ? 0 : lastItemTopCoordinate + 16;
        }

        private void RemoveStatusItems()
        {
            // Handlers are detached while the old rows are still in the group box, because after
            // Clear there would be nothing left to enumerate and the old rows would stay
            // subscribed.
            UnhookEventHandlers();
            groupBox.Controls.Clear();
        }

        private void UnhookEventHandlers()
        {
            foreach (var control in groupBox.Controls.OfType<S50CAMappingResultControl>())
            {
                control.ResultsChanged -= OnResultsChanged;
            }
        }

        private int AddNewStatusItem(int top, IGenericMapper mapper)
        {
            var control = new S50CAMappingResultControl(mapper) {Top = top, Left = 10};
            groupBox.Controls.Add(control);
            control.ResultsChanged += OnResultsChanged;
            top = top + 25;
            return top;
        }

        private void OnResultsChanged()
        {
            // The rebuild runs before outside subscribers are told, so a mapper whose status
            // changed has already moved into or out of the filtered rows when they react.
            RefreshControl();
            if (ResultsChanged != null)
            {
                ResultsChanged();
            }
        }

        private bool IncludeItem(IGenericMapper mapper)
        {
            switch (StatusFilter)
            {
                case MappingStatusFilter.ShowAll:
                    return true;

                case MappingStatusFilter.ShowAllMapped:
                    return mapper.HasAllItemsMapped;

                case MappingStatusFilter.ShowIncompleteOnly:
                    return mapper.HasUnmappedItems;

                // Unrecognised filter values show every mapper, as ShowAll does.
                default:
                    return true;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            groupBox = new GroupBox();
            SuspendLayout();
            groupBox.Dock = DockStyle.Fill;
            groupBox.Location = new Point(0, 0);
            groupBox.Name = "groupBox";
            groupBox.Size = new Size(150, 150);
            groupBox.TabIndex = 0;
            groupBox.TabStop = false;
            groupBox.Text = "groupBox1";
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(groupBox);
            Name = "MappingResultGroupBox";
            ResumeLayout(false);
        }
    }
}

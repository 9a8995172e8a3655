/*
 * Wizard page that shows the S50 mapping result control and enables Next only when every mapper in
 * its model reports all items mapped. On first entry, OnPageBegin builds the result control from
 * Banner, BannerDesc and Content.Mapper, listens for its ResultsChanged event, and evaluates the
 * Next state. The MapperLoaded flag stops later entries from rebuilding the page until
 * ClearMappers resets it. GetContent stamps the page name onto the shared model before returning
 * it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;
using ButtonState = Sage.UK.ZALVADOR.Migration.Wizard.ButtonState;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.CA.ZALVADOR.S50.Migration.S50.UserControls;
using S50CAMappingResultControl = Sage.CA.ZALVADOR.S50.Migration.S50.UserControls.S50CAMappingResultControl;
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public class S50CAMappingPage : MigrationPage
    {
        #region Properties
        protected S50MappingModel Content { get; set; }
        protected bool MapperLoaded { get; set; }

        protected string Banner { get; set; }
        protected string BannerDesc { get; set; }
        #endregion

        #region User Controls


        private S50CAMappingResultControl _mappingResultControl;
        

        #endregion

        private IContainer components;
        private Label lblIntroChooseCompany;


        public S50CAMappingPage()
        {
            InitializeComponent();
            PageTitle = "#MappingPage_PageTitle#";
            SetupModel();
        }
        /// <summary>
        /// Only usable after ShowMappingResults has created the result control, since it writes
        /// straight to that field.
        /// </summary>
        protected void SetMessage(string message, MessageType type)
        {
            _mappingResultControl.Message = message;
            _mappingResultControl.MessageType = type;
            _mappingResultControl.Refresh();
        }

        protected void ClearMessage()
        {
            _mappingResultControl.Message = null;
            _mappingResultControl.Refresh();
        }
        public override IPageContent GetContent()
        {
            Content.PageName = PageName;
            return Content;
        }

        public override void OnPageBegin()
        {
            // Returning early keeps the existing control and any edits the user made when the page
            // is revisited.
            if (MapperLoaded) return;
            ShowMappingResults();
            UpdateNextButton();
            MapperLoaded = true;
        }

        /// <summary>
        /// Resetting the flag makes the next OnPageBegin rebuild the result control against
        /// whatever mappers are present then.
        /// </summary>
        public void ClearMappers()
        {
            MapperLoaded = false;
            Content.Mappers.Clear();
        }

        protected void ShowMappingResults()
        {
            // Removes the intro label as well, so the page ends up showing only the new result
            // control.
            ClearPage();
            _mappingResultControl = new S50CAMappingResultControl(Banner, BannerDesc,Content.Mapper,false)
            {
                Visible = true
            };
            Controls.Add(_mappingResultControl);
            _mappingResultControl.ResultsChanged += OnResultsChanged;
        }

        protected void ClearPage()
        {
            // Must run before Controls.Clear, because the handlers are found by scanning Controls
            // and none would be found after clearing.
            UnhookEventHandlers();
            Controls.Clear();
            if (_mappingResultControl != null) _mappingResultControl.Dispose();
        }

        private void UnhookEventHandlers()
        {
            foreach (var t in Controls.OfType<S50CAMappingResultControl>())
            {
                t.ResultsChanged -= OnResultsChanged;
            }
        }

        private void OnResultsChanged()
        {
            UpdateNextButton();
        }

        private void UpdateNextButton()
        {
            // The same check drives both the button state and the validation event, so the two
            // stay in step.
            NextButtonEnabled = AllMappersFullyMapped ? ButtonState.Enabled : ButtonState.Disabled;
            var eventArgs = new ValidInfoEventArgs(AllMappersFullyMapped);
            OnValidate(eventArgs);
        }

        private void MappingPage_Leave(object sender, EventArgs e)
        {
        }

        private void SetupModel()
        {
            Content = new S50MappingModel
            {
                Mappers = new List<IGenericMapper>()
            };
        }

        /// <summary>
        /// Leaves out CustomerCodes mappers; derived pages can widen or narrow this filter.
        /// </summary>
        protected virtual bool IncludeMapper(IGenericMapper mapper)
        {
            return mapper.Type != MapperType.CustomerCodes;
        }

        /// <summary>
        /// All returns true for an empty list, so Next is enabled when there are no mappers.
        /// </summary>
        protected virtual bool AllMappersFullyMapped => Content.Mappers.All(mapper => mapper.HasAllItemsMapped);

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
            lblIntroChooseCompany = new Label();
            SuspendLayout();
            lblIntroChooseCompany.AutoSize = true;
            lblIntroChooseCompany.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblIntroChooseCompany.ForeColor = Color.Gray;
            lblIntroChooseCompany.Location = new Point(15, 17);
            lblIntroChooseCompany.Margin = new Padding(2, 0, 2, 0);
            lblIntroChooseCompany.MaximumSize = new Size(700, 0);
            lblIntroChooseCompany.Name = "lblIntroChooseCompany";
            lblIntroChooseCompany.Size = new Size(125, 15);
            lblIntroChooseCompany.TabIndex = 129;
            lblIntroChooseCompany.Text = "#MappingPage_Intro#";
            lblIntroChooseCompany.UseMnemonic = false;
            AutoScaleDimensions = new SizeF(7F, 15F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.White;
            Controls.Add(lblIntroChooseCompany);
            Font = new Font("Segoe UI", 9F);
            Margin = new Padding(2);
            Name = "S50CAMappingPage";
            Size = new Size(767, 370);
            Leave += MappingPage_Leave;
            ResumeLayout(false);
            PerformLayout();
        }
    }
}

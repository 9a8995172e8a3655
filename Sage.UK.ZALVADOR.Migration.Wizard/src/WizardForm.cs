/*
 * Windows Forms shell for a step-by-step wizard whose pages, chapters, titles and button states
 * all come from an IWizardHandler. The constructor records Next's designed position, hooks the
 * handler's Update, Validate and PageSetLoaded events, fills the page panel, loads the chapters
 * and asks for the "Welcome" page. After that the form mostly reacts: each Update or Validate
 * event redraws the banner, chapter selection, company, migration path, buttons and localized text
 * from the handler's current state. Button clicks are passed to the handler, which can veto
 * closing, and the events are detached once a close goes ahead.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
	public class WizardForm : System.Windows.Forms.Form
	{
		/// <summary>
		/// Read once, right after InitializeComponent, so it holds Next's designed left edge (817)
		/// before any move. PositionNextButton puts Next back here whenever Cancel is shown.
		/// </summary>
		readonly int _initNextButtonLeft;
		/// <summary>
		/// Set in the constructor before any event is hooked. Every refresh and click reads the
		/// wizard's state through it.
		/// </summary>
		private IWizardHandler Wizard { get; set; }

		
		/// <summary>
		/// The order matters: handlers are hooked before the first page loads, so the Update raised
		/// by SetWizardPage already reaches OnUpdate.
		/// </summary>
		public WizardForm(IWizardHandler wizardHandler, string title)
		{
			// Init components
			InitializeComponent();

			// Keep record of nextButton x loc before positioning on next and back being hidden
			_initNextButtonLeft = nextButton.Left;

            // Init handler
            Wizard = wizardHandler;

			// Set title
			BannerTitle.Text = title;

			// Hookup event handlers
			HookUpEventHandlers();

			// Init the pages
			LoadPages();

			// Intialize ChapterList
			ChapterList.SetChapters(Wizard.GetChapters());

			// Goto first page
			GotoPage("Welcome");
		}

        /// <summary>
        /// The handler fills PagePanel itself, and this form only supplies the container. This runs
        /// from the constructor and again on each PageSetLoaded event.
        /// </summary>
        public void LoadPages()
        {
	        // Fill the Content Container
	        Wizard.FillPageContainer(PagePanel);
        }

        // Sets all of the form items based on the current page
        // and the current options.

		void OnUpdate(object source)
		{
			// Set the banner text
			PageBanner.Text = "   " + Wizard.PageTitle;

			// Chapter, company and path are refreshed on every update, so page changes need no
			// extra calls here.
			ChapterList.SelectChapter(Wizard.CurrentChapter);

            // Company and path values are passed to the banner as the handler returns them.
            BannerInfo.SetCompanyName(Wizard.CompanyName);
            BannerInfo.SetMigrationPath(Wizard.SourceName, Wizard.TargetName);

			// Set buttons
			DoButtons();
           
            // Set Text Resources in Form
            ResourceUtil.UpdateControlsWithLocalizedText(this);
		}

        private void OnPageSetLoaded(object source, MigrationPathEventArgs migrationPath)
        {
            // Load Pages needed for the PageSet/MigrationPath
            LoadPages();
            // A new page set may change which buttons apply, so buttons are recomputed after the
            // pages reload.
            DoButtons();
        }

		void closeButton_Click(object sender, EventArgs e)
		{
			// The handler can veto closing by returning false.
			if (!Wizard.OnCloseClick())
            {
                return;
            }

		    Close();
		}

		void backButton_Click(object sender, EventArgs e)
		{
            // Back runs no local checks. The form redraws only when the handler raises Update or
            // Validate.
            Wizard.OnBackClick();
		}

		void nextButton_Click(object sender, EventArgs e)
		{
            // On the final page Next closes the form instead of advancing.
            if (Wizard.Finished())
		    {
		        Close();
                return;
		    }

		    Wizard.OnNextClick();
		}

		/// <summary>
		/// Loads the specified page
		/// </summary>
		/// <param name="newPage"></param>
		void GotoPage(string newPage)
		{
		    // If the wizard is already finished, the form closes instead of showing the page.
		    if (Wizard.Finished())
		    {
                Close();
		        return;
		    }

            // SetWizardPage raises Update, so OnUpdate redraws the form rather than this method.
            Wizard.SetWizardPage(newPage);
		}

		/// <summary>
		/// Sets the look of the nav buttons
		/// </summary>
		void DoButtons()
        {
            // All three buttons use the same ButtonState mapping, so a page controls Next, Back
            // and Cancel separately.
            SetButtonState(nextButton, Wizard.NextButtonEnabled());
            SetButtonState(backButton, Wizard.BackButtonEnabled());
            SetButtonState(closeButton, Wizard.CancelButtonEnabled());

            nextButton.Text = Wizard.GetNextButtonText();
            PositionNextButton();
        }

        private void SetButtonState(Button button, ButtonState buttonState)
        {
            // Hidden hides the button and Enabled enables it. Any other state shows the button but
            // disables it.
            button.Visible = (buttonState != ButtonState.Hidden);
            button.Enabled = buttonState == ButtonState.Enabled;
            // Only the button named "nextButton" gets the primary theme, so renaming it changes
            // its look.
            new SageBranding().ApplyTheme(button, button.Name == "nextButton");
        }

	    private void PositionNextButton()
	    {
	        // With Cancel hidden, Next moves into Cancel's slot; otherwise it returns to the
	        // position saved in the constructor. Example: Next saved at 817, Cancel at 898, so
	        // Next moves to 898.
	        nextButton.Left = Wizard.CancelButtonEnabled() == ButtonState.Hidden ? closeButton.Left : _initNextButtonLeft;
	    }

		void WizardForm_FormClosing(object sender, FormClosingEventArgs e)
		{
			Wizard.OnFormClosing(sender, e);
			// Handlers stay attached if the wizard cancelled the close, so the form keeps
			// responding.
			if (!e.Cancel)
			{
				UnhookEventHandlers();
			}
		}

		private void HookUpEventHandlers()
		{
		    // These three subscriptions must match UnhookEventHandlers exactly. A subscription
		    // left out there would keep calling this form after it closes.
		    Wizard.Update += OnUpdate;
		    Wizard.Validate += OnValidate;
            Wizard.PageSetLoaded += OnPageSetLoaded;
		}

		private void OnValidate(IWizardPage page, ValidInfoEventArgs e)
		{
			// A validity change only triggers a full refresh; the valid flag itself is not read
			// here.
			OnUpdate(page);
		}

		/// <summary>
		/// Runs only from FormClosing when the close was not cancelled, so a vetoed close leaves
		/// the form live.
		/// </summary>
		private void UnhookEventHandlers()
		{
		    Wizard.Update -= OnUpdate;
		    Wizard.Validate -= OnValidate;
		    Wizard.PageSetLoaded -= OnPageSetLoaded;
		}

        #region Windows Form Designer generated code

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components can be null when the designer added no container components, and it is
            // released only on an explicit dispose.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        private IContainer components;

        private global::System.Windows.Forms.PictureBox UpperBanner;
        private global::System.Windows.Forms.PictureBox ButtonContainer;
        private global::System.Windows.Forms.Label BannerTitle;
        /// <summary>
        /// The form's CancelButton, so pressing Escape activates it like a click.
        /// </summary>
        private global::System.Windows.Forms.Button closeButton;
        private global::System.Windows.Forms.Panel LeftPanel;
        private global::System.Windows.Forms.Button backButton;
        /// <summary>
        /// The form's AcceptButton, so pressing Enter acts as Next. Its Left is changed at run time
        /// by PositionNextButton.
        /// </summary>
        private global::System.Windows.Forms.Button nextButton;
        /// <summary>
        /// Hosts the ChapterList element inside LeftPanel, since ChapterProgress is not a Windows
        /// Forms control.
        /// </summary>
        private System.Windows.Forms.Integration.ElementHost elementHost1;
        private Sage.UK.ZALVADOR.Migration.XAMLUI.ChapterProgress ChapterList;
        private global::System.Windows.Forms.Panel pnlMain;
        private global::System.Windows.Forms.Label PageBanner;
        private global::System.Windows.Forms.PictureBox picSage;
        private global::System.Windows.Forms.Label lblHorizontalBar;
        private global::System.Windows.Forms.Label lblVerticalBar;
        /// <summary>
        /// Pages are added here by the handler through LoadPages. PageBanner above it shows the
        /// page title.
        /// </summary>
        private global::System.Windows.Forms.Panel PagePanel;
        /// <summary>
        /// Updated on each refresh with the company name and the source and target names.
        /// </summary>
        private BannerInfo BannerInfo;

        /// <summary>
        /// Required method for Designer support - do not modify
        /// </summary>
        private void InitializeComponent()
        {
            global::System.ComponentModel.ComponentResourceManager resources = new global::System.ComponentModel.ComponentResourceManager(typeof(WizardForm));
            this.BannerTitle = new global::System.Windows.Forms.Label();
            this.closeButton = new global::System.Windows.Forms.Button();
            this.LeftPanel = new global::System.Windows.Forms.Panel();
            this.backButton = new global::System.Windows.Forms.Button();
            this.nextButton = new global::System.Windows.Forms.Button();
            this.pnlMain = new global::System.Windows.Forms.Panel();
            this.PagePanel = new global::System.Windows.Forms.Panel();
            this.PageBanner = new global::System.Windows.Forms.Label();
            this.lblHorizontalBar = new global::System.Windows.Forms.Label();
            this.lblVerticalBar = new global::System.Windows.Forms.Label();
            this.picSage = new global::System.Windows.Forms.PictureBox();
            this.ButtonContainer = new global::System.Windows.Forms.PictureBox();
            this.UpperBanner = new global::System.Windows.Forms.PictureBox();
            this.BannerInfo = new Sage.UK.ZALVADOR.Migration.Wizard.BannerInfo();
            this.elementHost1 = new System.Windows.Forms.Integration.ElementHost();
            this.ChapterList = new Sage.UK.ZALVADOR.Migration.XAMLUI.ChapterProgress();
            this.LeftPanel.SuspendLayout();
            this.pnlMain.SuspendLayout();
            ((global::System.ComponentModel.ISupportInitialize)(this.picSage)).BeginInit();
            ((global::System.ComponentModel.ISupportInitialize)(this.ButtonContainer)).BeginInit();
            ((global::System.ComponentModel.ISupportInitialize)(this.UpperBanner)).BeginInit();
            this.SuspendLayout();
            // 
            // BannerTitle
            // 
            this.BannerTitle.BackColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(60)))), ((int)(((byte)(66)))), ((int)(((byte)(79)))));
            this.BannerTitle.Font = new global::System.Drawing.Font("Segoe UI Semilight", 20.25F, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BannerTitle.ForeColor = global::System.Drawing.Color.White;
            this.BannerTitle.Location = new global::System.Drawing.Point(89, 7);
            this.BannerTitle.Name = "BannerTitle";
            this.BannerTitle.Size = new global::System.Drawing.Size(195, 36);
            this.BannerTitle.TabIndex = 2;
            this.BannerTitle.Text = "Title";
            // 
            // closeButton
            // 
            this.closeButton.Anchor = ((global::System.Windows.Forms.AnchorStyles)((global::System.Windows.Forms.AnchorStyles.Bottom | global::System.Windows.Forms.AnchorStyles.Left)));
            this.closeButton.BackColor = global::System.Drawing.SystemColors.ActiveBorder;
            this.closeButton.DialogResult = global::System.Windows.Forms.DialogResult.Cancel;
            this.closeButton.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.closeButton.Font = new global::System.Drawing.Font("Segoe UI", 8.25F, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.closeButton.Location = new global::System.Drawing.Point(898, 534);
            this.closeButton.Name = "closeButton";
            this.closeButton.Size = new global::System.Drawing.Size(75, 24);
            this.closeButton.TabIndex = 28;
            this.closeButton.Text = "#Button_Cancel#";
            this.closeButton.UseVisualStyleBackColor = false;
            this.closeButton.Click += new global::System.EventHandler(this.closeButton_Click);
            // 
            // LeftPanel
            // 
            this.LeftPanel.Anchor = global::System.Windows.Forms.AnchorStyles.None;
            this.LeftPanel.BackColor = global::System.Drawing.Color.White;
            this.LeftPanel.Controls.Add(this.elementHost1);
            this.LeftPanel.Location = new global::System.Drawing.Point(0, 57);
            this.LeftPanel.Margin = new global::System.Windows.Forms.Padding(0);
            this.LeftPanel.Name = "LeftPanel";
            this.LeftPanel.Size = new global::System.Drawing.Size(195, 459);
            this.LeftPanel.TabIndex = 7;
            // 
            // backButton
            // 
            this.backButton.Anchor = ((global::System.Windows.Forms.AnchorStyles)((global::System.Windows.Forms.AnchorStyles.Bottom | global::System.Windows.Forms.AnchorStyles.Right)));
            this.backButton.BackColor = global::System.Drawing.SystemColors.ActiveBorder;
            this.backButton.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.backButton.Font = new global::System.Drawing.Font("Segoe UI", 8.25F, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.backButton.Location = new global::System.Drawing.Point(13, 534);
            this.backButton.Name = "backButton";
            this.backButton.Size = new global::System.Drawing.Size(75, 24);
            this.backButton.TabIndex = 26;
            this.backButton.Text = "#Button_Back#";
            this.backButton.UseVisualStyleBackColor = false;
            this.backButton.Click += new global::System.EventHandler(this.backButton_Click);
            // 
            // nextButton
            // 
            this.nextButton.Anchor = ((global::System.Windows.Forms.AnchorStyles)((global::System.Windows.Forms.AnchorStyles.Bottom | global::System.Windows.Forms.AnchorStyles.Right)));
            this.nextButton.BackColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(37)))), ((int)(((byte)(91)))), ((int)(((byte)(199)))));
            this.nextButton.FlatAppearance.BorderColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(37)))), ((int)(((byte)(91)))), ((int)(((byte)(199)))));
            this.nextButton.FlatStyle = global::System.Windows.Forms.FlatStyle.Flat;
            this.nextButton.Font = new global::System.Drawing.Font("Segoe UI", 8.25F, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.nextButton.ForeColor = global::System.Drawing.Color.White;
            this.nextButton.Location = new global::System.Drawing.Point(817, 534);
            this.nextButton.Name = "nextButton";
            this.nextButton.Size = new global::System.Drawing.Size(75, 24);
            this.nextButton.TabIndex = 27;
            this.nextButton.Text = "#Button_Next#";
            this.nextButton.UseVisualStyleBackColor = false;
            this.nextButton.Click += new global::System.EventHandler(this.nextButton_Click);
            // 
            // pnlMain
            // 
            this.pnlMain.BackColor = global::System.Drawing.Color.White;
            this.pnlMain.Controls.Add(this.PagePanel);
            this.pnlMain.Controls.Add(this.PageBanner);
            this.pnlMain.Font = new global::System.Drawing.Font("Segoe UI", 9F, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.pnlMain.Location = new global::System.Drawing.Point(206, 58);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new global::System.Drawing.Size(778, 459);
            this.pnlMain.TabIndex = 18;
            // 
            // PagePanel
            // 
            this.PagePanel.BackColor = global::System.Drawing.Color.White;
            this.PagePanel.Location = new global::System.Drawing.Point(4, 50);
            this.PagePanel.Name = "PagePanel";
            this.PagePanel.Size = new global::System.Drawing.Size(772, 408);
            this.PagePanel.TabIndex = 23;
            // 
            // PageBanner
            // 
            this.PageBanner.Anchor = ((global::System.Windows.Forms.AnchorStyles)(((global::System.Windows.Forms.AnchorStyles.Top | global::System.Windows.Forms.AnchorStyles.Left)
                        | global::System.Windows.Forms.AnchorStyles.Right)));
            this.PageBanner.BackColor = global::System.Drawing.Color.White;
            this.PageBanner.Font = new global::System.Drawing.Font("Segoe UI", 14.25F, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.PageBanner.ForeColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.PageBanner.Location = new global::System.Drawing.Point(2, 18);
            this.PageBanner.Name = "PageBanner";
            this.PageBanner.Size = new global::System.Drawing.Size(768, 30);
            this.PageBanner.TabIndex = 18;
            this.PageBanner.Text = "My current page is this...";
            this.PageBanner.TextAlign = global::System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHorizontalBar
            // 
            this.lblHorizontalBar.BorderStyle = global::System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblHorizontalBar.ForeColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(203)))), ((int)(((byte)(205)))), ((int)(((byte)(208)))));
            this.lblHorizontalBar.Location = new global::System.Drawing.Point(0, 519);
            this.lblHorizontalBar.Name = "lblHorizontalBar";
            this.lblHorizontalBar.Size = new global::System.Drawing.Size(986, 1);
            this.lblHorizontalBar.TabIndex = 20;
            this.lblHorizontalBar.Text = "label1";
            // 
            // lblVerticalBar
            // 
            this.lblVerticalBar.BorderStyle = global::System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblVerticalBar.ForeColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(203)))), ((int)(((byte)(205)))), ((int)(((byte)(208)))));
            this.lblVerticalBar.Location = new global::System.Drawing.Point(198, 57);
            this.lblVerticalBar.Name = "lblVerticalBar";
            this.lblVerticalBar.Size = new global::System.Drawing.Size(2, 462);
            this.lblVerticalBar.TabIndex = 21;
            // 
            // picSage
            // 
            this.picSage.BackColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(60)))), ((int)(((byte)(66)))), ((int)(((byte)(79)))));
            this.picSage.BackgroundImage = ((global::System.Drawing.Image)(resources.GetObject("picSage.BackgroundImage")));
            this.picSage.BackgroundImageLayout = global::System.Windows.Forms.ImageLayout.None;
            this.picSage.Location = new global::System.Drawing.Point(22, 15);
            this.picSage.Name = "picSage";
            this.picSage.Size = new global::System.Drawing.Size(68, 31);
            this.picSage.TabIndex = 19;
            this.picSage.TabStop = false;
            // 
            // ButtonContainer
            // 
            this.ButtonContainer.Anchor = global::System.Windows.Forms.AnchorStyles.Bottom;
            this.ButtonContainer.BackColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(235)))), ((int)(((byte)(236)))), ((int)(((byte)(237)))));
            this.ButtonContainer.Location = new global::System.Drawing.Point(0, 519);
            this.ButtonContainer.Name = "ButtonContainer";
            this.ButtonContainer.Size = new global::System.Drawing.Size(986, 52);
            this.ButtonContainer.TabIndex = 1;
            this.ButtonContainer.TabStop = false;
            // 
            // UpperBanner
            // 
            this.UpperBanner.BackColor = global::System.Drawing.Color.FromArgb(((int)(((byte)(60)))), ((int)(((byte)(66)))), ((int)(((byte)(79)))));
            this.UpperBanner.Dock = global::System.Windows.Forms.DockStyle.Top;
            this.UpperBanner.Location = new global::System.Drawing.Point(0, 0);
            this.UpperBanner.Name = "UpperBanner";
            this.UpperBanner.Size = new global::System.Drawing.Size(984, 57);
            this.UpperBanner.TabIndex = 0;
            this.UpperBanner.TabStop = false;
            // 
            // BannerInfo
            // 
            this.BannerInfo.Location = new global::System.Drawing.Point(605, 9);
            this.BannerInfo.Name = "BannerInfo";
            this.BannerInfo.Size = new global::System.Drawing.Size(371, 40);
            this.BannerInfo.TabIndex = 22;
            this.BannerInfo.TabStop = false;
            // 
            // elementHost1
            // 
            this.elementHost1.Location = new global::System.Drawing.Point(2, 19);
            this.elementHost1.Name = "elementHost1";
            this.elementHost1.Size = new global::System.Drawing.Size(200, 438);
            this.elementHost1.TabIndex = 0;
            this.elementHost1.Text = "elementHost1";
            this.elementHost1.Child = this.ChapterList;
            // 
            // WizardForm
            // 
            this.AcceptButton = this.nextButton;
            this.AutoScaleDimensions = new global::System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = global::System.Drawing.Color.White;
            this.CancelButton = this.closeButton;
            this.ClientSize = new global::System.Drawing.Size(984, 571);
            this.Controls.Add(this.BannerInfo);
            this.Controls.Add(this.lblVerticalBar);
            this.Controls.Add(this.lblHorizontalBar);
            this.Controls.Add(this.picSage);
            this.Controls.Add(this.pnlMain);
            this.Controls.Add(this.backButton);
            this.Controls.Add(this.nextButton);
            this.Controls.Add(this.LeftPanel);
            this.Controls.Add(this.closeButton);
            this.Controls.Add(this.BannerTitle);
            this.Controls.Add(this.ButtonContainer);
            this.Controls.Add(this.UpperBanner);
            this.FormBorderStyle = global::System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((global::System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "WizardForm";
            this.StartPosition = global::System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "#MigrationTool_Name#";
            this.FormClosing += new global::System.Windows.Forms.FormClosingEventHandler(this.WizardForm_FormClosing);
            this.LeftPanel.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            ((global::System.ComponentModel.ISupportInitialize)(this.picSage)).EndInit();
            ((global::System.ComponentModel.ISupportInitialize)(this.ButtonContainer)).EndInit();
            ((global::System.ComponentModel.ISupportInitialize)(this.UpperBanner)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
    }
}

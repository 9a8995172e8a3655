/*
 * Builds the wizard's closing page, which shows the migration results, two follow-up links and a
 * status banner. When the page starts, OnPageBegin points the banner's action link at the first
 * output file whose name contains the errors file name and picks a ProductDiff variant from the
 * destination product name. It then runs Initialize, which fills link texts and link areas from
 * that variant, and AdjustControls, which lays out the controls by the error and warning state in
 * Status. Errors outrank warnings, and a run with neither hides the banner. Both link handlers
 * read the chosen variant, so they rely on OnPageBegin having run.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Control = System.Windows.Forms.Control;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
	public class S50FinalPage : FinalPage
	{
		private LinkLabel lblLnk1;
		private LinkLabel lblLnk2;
		private MessageToast messageToast;

		private ActionLink actionLink;
		private Label lblYouCan;
		private Label lblNextSteps;
		/// <summary>
		/// Chosen in OnPageBegin and null until then; Initialize and both link click handlers read
		/// it.
		/// </summary>
		private ProductDiff productSpec;
		
		public S50FinalPage()
		{
		  InitializeComponent();
		  messageToast.Message = "#CompanyFinalPage_WarningMsg#";
			// Places the label 80 above and 10 left of the grid and pushes the grid down 60, both
			// relative to the designer positions; AdjustControls later sets absolute positions for
			// both.
			lblYouCan.Location = new Point(grdResultLinks.Location.X - 10, grdResultLinks.Location.Y - 80);
			grdResultLinks.Location = new Point(grdResultLinks.Location.X, grdResultLinks.Location.Y + 60);
			messageToast.MessageAlignment = ContentAlignment.MiddleLeft;
      
		}

    /// <summary>
    /// Only sets the toast's visibility in Initialize; AdjustControls, called right after, sets it
    /// again in both of its branches from Status, so the shown state follows Status.
    /// </summary>
    public bool ShowWarning { private get; set; }
    public override void OnPageBegin()
    {
      base.OnPageBegin();

			var fileName = PluginManager.Target.FileNames;

			// FirstOrDefault gives null when no file name contains the errors name, which leaves
			// the action link with no file.
			var errorFile = fileName.FilesToCheck().Where(f => f.Contains(ResourceUtil.GetString("#OutputFileName_Errors#"))).FirstOrDefault();
			var migrationData = fileName.FilesToCheck().Where(f => f.Contains("json")).FirstOrDefault();

			actionLink.ActionFileName = errorFile;

			// The destination product decides which link texts and URLs are used. Any name other
			// than the PELRERA short name falls back to the default ProductDiff.
			if (ResourceUtil.GetString("PluginShortName_PELRERA").Equals(SageMigration.DestinationProductName))
			{
				productSpec = new ProductDiffPELRERA();
			}
			else
			{
				productSpec = new ProductDiff();
			}
			// Initialize must run before AdjustControls because it fixes the grid height at 110,
			// and AdjustControls uses that height to place the next-steps label below the grid.
			Initialize();
			AdjustControls();
    }

		#region Windows Embedded Designer code
		private void InitializeComponent()
		{
			this.lblNextSteps = new System.Windows.Forms.Label();
			this.lblLnk1 = new System.Windows.Forms.LinkLabel();
			this.lblLnk2 = new System.Windows.Forms.LinkLabel();
			this.lblYouCan = new System.Windows.Forms.Label();
			this.messageToast = new MessageToast();
			this.actionLink = new Sage.UK.ZALVADOR.S50.Migration.Common.ActionLink();
			this.messageToast.SuspendLayout();
			this.SuspendLayout();
			// 
			// lblCompletionScreenHeader
			// 
			this.lblCompletionScreenHeader.Font = new System.Drawing.Font("Segoe UI", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblCompletionScreenHeader.Location = new System.Drawing.Point(14, 3);
			// 
			// lblCompletionScreenBody
			// 
			this.lblCompletionScreenBody.Location = new System.Drawing.Point(14, 26);
			this.lblCompletionScreenBody.Size = new System.Drawing.Size(594, 26);
			this.lblCompletionScreenBody.Text = "CompanyFinalPage_YouCan";
			// 
			// lblNextSteps
			// 
			this.lblNextSteps.AutoSize = true;
			this.lblNextSteps.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblNextSteps.Location = new System.Drawing.Point(9, 252);
			this.lblNextSteps.Name = "lblNextSteps";
			this.lblNextSteps.Size = new System.Drawing.Size(209, 17);
			this.lblNextSteps.TabIndex = 5;
			this.lblNextSteps.Text = "#CompanyFinalPage_NextSteps#";
			// 
			// lblLnk1
			// 
			this.lblLnk1.AutoSize = true;
			this.lblLnk1.Location = new System.Drawing.Point(14, 284);
			this.lblLnk1.Name = "lblLnk1";
			this.lblLnk1.Size = new System.Drawing.Size(158, 15);
			this.lblLnk1.TabIndex = 6;
			this.lblLnk1.TabStop = true;
			this.lblLnk1.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblLnk1_LinkClicked);
			// 
			// lblLnk2
			// 
			this.lblLnk2.AutoSize = true;
			this.lblLnk2.Location = new System.Drawing.Point(14, 304);
			this.lblLnk2.Name = "lblLnk2";
			this.lblLnk2.Size = new System.Drawing.Size(158, 15);
			this.lblLnk2.TabIndex = 7;
			this.lblLnk2.TabStop = true;
			this.lblLnk2.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblLnk2_LinkClicked);
			// 
			// lblYouCan
			// 
			this.lblYouCan.AutoSize = true;
			this.lblYouCan.Location = new System.Drawing.Point(27, 103);
			this.lblYouCan.Name = "lblYouCan";
			this.lblYouCan.Size = new System.Drawing.Size(170, 15);
			this.lblYouCan.TabIndex = 10;
			this.lblYouCan.Text = "#CompanyFinalPage_YouCan#";
			// 
			// messageToast
			// 
			this.messageToast.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(249)))), ((int)(((byte)(240)))));
			this.messageToast.CausesValidation = false;
			this.messageToast.Controls.Add(this.actionLink);
			this.messageToast.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.messageToast.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.Warning;
			this.messageToast.Location = new System.Drawing.Point(17, 46);
			this.messageToast.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
			this.messageToast.MaximumSize = new System.Drawing.Size(1138, 111);
			this.messageToast.MinimumSize = new System.Drawing.Size(252, 36);
			this.messageToast.Name = "messageToast";
			this.messageToast.Size = new System.Drawing.Size(715, 49);
			this.messageToast.TabIndex = 9;
			this.messageToast.Visible = false;
			// 
			// actionLink
			// 
			this.actionLink.ActionFileName = null;
			this.actionLink.ActionText = "#CompanyFinalPage_ViewErrors#";
			this.actionLink.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.actionLink.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.actionLink.Location = new System.Drawing.Point(35, 0);
			this.actionLink.Margin = new System.Windows.Forms.Padding(0, 3, 3, 3);
			this.actionLink.Name = "actionLink";
			this.actionLink.Size = new System.Drawing.Size(249, 20);
			this.actionLink.TabIndex = 3;
			// 
			// S50FinalPage
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
			this.Controls.Add(this.lblYouCan);
			this.Controls.Add(this.messageToast);
			this.Controls.Add(this.lblLnk2);
			this.Controls.Add(this.lblLnk1);
			this.Controls.Add(this.lblNextSteps);
			this.Margin = new System.Windows.Forms.Padding(5);
			this.Name = "S50FinalPage";
			this.Size = new System.Drawing.Size(767, 360);
			this.Controls.SetChildIndex(this.lblCompletionScreenHeader, 0);
			this.Controls.SetChildIndex(this.lblCompletionScreenBody, 0);
			this.Controls.SetChildIndex(this.lblNextSteps, 0);
			this.Controls.SetChildIndex(this.lblLnk1, 0);
			this.Controls.SetChildIndex(this.lblLnk2, 0);
			this.Controls.SetChildIndex(this.messageToast, 0);
			this.Controls.SetChildIndex(this.lblYouCan, 0);
			this.messageToast.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		private void Initialize()
		{
			lblLnk1.Text = productSpec.Step1String;
			lblLnk1.LinkArea = productSpec.Link1Area;
			lblLnk2.Text = productSpec.Step2String;
			// The second link area depends only on the culture, not on the product variant: it
			// starts at character 3 and spans 9 characters in fr-CA and 10 elsewhere.
			lblLnk2.LinkArea = (Culture.Name == "fr-CA") ? new LinkArea(3, 9) : new LinkArea(3, 10);

			grdResultLinks.Height = 110;
			grdResultLinks.Width = 350;
			lblCompletionScreenBody.Visible = true;
			messageToast.Message = "#CompanyFinalPage_WarningMsg#"; 

			messageToast.Visible = ShowWarning;

			lblCompletionScreenHeader.Visible = true;

		}

		private void lblLnk1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
		{
			try
			{
				// ProductURL yields a resource string that is then used as a key into the URLs
				// resource table, so the URL comes from a two-step lookup; any failure there or in
				// starting the process is reported as a status warning instead of being thrown.
				System.Diagnostics.Process.Start(URLs.ResourceManager.GetString(productSpec.ProductURL));
			}
			catch
			{
				//Error opening link
				Status.Warn(StatusArea.ApplicationController, ResourceUtil.GetString("ErrorReport_OpenLink"));
			}
		}
		private void lblLnk2_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
		{
			try
			{
				// Same two-step lookup and warning fallback as the first link, using LearnMoreURL.
				System.Diagnostics.Process.Start(URLs.ResourceManager.GetString(productSpec.LearnMoreURL));
			}
			catch
			{
				//Error opening link
				Status.Warn(StatusArea.ApplicationController, ResourceUtil.GetString("ErrorReport_OpenLink"));
			}
		}

		private void AdjustControls()
		{
			if (Status.HasErrors || Status.HasWarnings)	{
				messageToast.Visible = true;
				actionLink.Visible = true;
				actionLink.BringToFront();
				lblYouCan.Location = new Point(15, 120);
				// With the label at (15, 120) the grid lands at (25, 135); with a grid height of
				// 110 the next-steps label goes to y 255 and the two links to y 275 and 295.
				grdResultLinks.Location = new Point(lblYouCan.Location.X + 10, lblYouCan.Location.Y + 15);
				lblNextSteps.Location = new Point(lblYouCan.Location.X, grdResultLinks.Location.Y + grdResultLinks.Size.Height + 10);
				lblLnk1.Location = new Point(lblNextSteps.Location.X, lblNextSteps.Location.Y + 20);
				lblLnk2.Location = new Point(lblLnk1.Location.X, lblLnk1.Location.Y + 20);

				// Errors take priority: the warning branch runs only when there are warnings and
				// no errors. The error layout hides the next-steps label and both links.
				if (Status.HasErrors)
				{
					messageToast.InfoType = MessageType.Error;

					messageToast.Message = "#CompanyFinalPage_ErrorMsg#";
					// The offset is added to the action link's current position, with a wider
					// shift and a wider link for fr-CA.
					actionLink.Location = Culture.Name.ToLower() == "fr-ca" ? new Point(actionLink.Location.X + 480, actionLink.Location.Y + 22) : new Point(actionLink.Location.X + 300, actionLink.Location.Y + 22);
					actionLink.BackColor = ColorScheme.BrightRed;
					lblNextSteps.Visible = false;
					lblLnk1.Visible = false;
					lblLnk2.Visible = false;
					actionLink.Width = Culture.Name.ToLower() == "fr-ca" ? 360 : 155;
				}
				else if (Status.HasWarnings)
				{
					messageToast.InfoType = MessageType.Warning;
					actionLink.BackColor = ColorScheme.BrightOrange;
					actionLink.Location = Culture.Name.ToLower() == "fr-ca" ? new Point(actionLink.Location.X + 80, actionLink.Location.Y + 22) : new Point(actionLink.Location.X + 500, actionLink.Location.Y + 14);
					actionLink.Width = Culture.Name.ToLower() == "fr-ca" ? 400 : 155;
				}
			}
			else
			{
				messageToast.Visible = false;
				actionLink.Visible = false;
				lblYouCan.Location = new Point(15, 100);
				grdResultLinks.Location = new Point(lblYouCan.Location.X + 10, lblYouCan.Location.Y + 15);
				// Here the label sits at y 100, so the grid is at (25, 115), the next-steps label
				// at y 115 + 110 + 5 = 230, and the links at y 250 and 270.
				lblNextSteps.Location = new Point(lblYouCan.Location.X, grdResultLinks.Location.Y + grdResultLinks.Size.Height + 5);

				lblLnk1.Location = new Point(lblNextSteps.Location.X, lblNextSteps.Location.Y + 20);
				lblLnk2.Location = new Point(lblLnk1.Location.X, lblLnk1.Location.Y + 20);
			}
		}
		/// <summary>
		/// Some of the features are product dependent. The URL links displayed in the completion screen are company product specific.
		/// Depending on what product is being plugged in at run time, the links change.
		/// </summary>
		private class ProductDiff
		{

			public virtual string Step1String
			{
				get { return ResourceUtil.GetString("CompanyFinalPage_Step1"); }

			}
			public virtual string Step2String
			{
				get { return ResourceUtil.GetString("CompanyFinalPage_Step2"); }

			}

			public virtual string ProductURL
			{
				//URL_Accounting_Login
				get { return ResourceUtil.GetString("URL_Accounting_Login"); }
			}

			public virtual string LearnMoreURL
			{
				// URL_Accounting_Post_Migration
				get { return ResourceUtil.GetString("URL_Accounting_Post_Migration"); }
			}



			/// <summary>
			/// LinkArea takes a start index and a length: the default link covers 30 characters
			/// from index 9, or 32 characters from index 11 in fr-CA.
			/// </summary>
			public virtual LinkArea Link1Area
			{
				get { return System.Threading.Thread.CurrentThread.CurrentUICulture.Name == "fr-CA" ? new LinkArea(11, 32) : new LinkArea(9, 30); }
			}
		}
		/// <summary>
		/// Replaces every text, every URL key and the first link area with the PELRERA resources;
		/// OnPageBegin uses it when the destination product name equals the PELRERA short name.
		/// </summary>
		private class ProductDiffPELRERA : ProductDiff
		{

			public override string Step1String
			{
				get { return ResourceUtil.GetString("CompanyFinalPage_SageHR_Step1"); }

			}


			public override string Step2String
			{
				get { return ResourceUtil.GetString("CompanyFinalPage_SageHR_Step2"); }

			}

			public override string ProductURL
			{
				get { return ResourceUtil.GetString("URL_Accounting_SageHR_Login"); }

			}

			public override string LearnMoreURL
			{
				get { return ResourceUtil.GetString("URL_Accounting_Post_SageHR_Migration"); }

			}


			public override LinkArea Link1Area
			{
				get
				{
					// The PELRERA step text has a shorter link of 7 characters, starting at 14 in
					// French and at 9 otherwise.
					return Thread.CurrentThread.CurrentUICulture.Name == "fr-CA" ? new LinkArea(14, 7) : new LinkArea(9, 7);
				}
			}

		}

	}
}

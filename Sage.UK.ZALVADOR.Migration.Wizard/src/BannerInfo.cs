/*
 * Shows a two-line banner with the selected company and the migration source and target. When all
 * three values are blank, it shows the program's file version instead. Each setter stores its
 * value and calls Update, which rebuilds both labels from resource format strings, cuts each text
 * to its label's width with an ellipsis, and doubles ampersands. The full company name stays
 * available as a tooltip. The constructor calls Clear, so a new banner starts out showing the
 * version.
 */
using System.Diagnostics;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public partial class BannerInfo : UserControl
    {
        public BannerInfo()
        {
            InitializeComponent();
            // The tooltip must exist before Clear runs, because Update sets it on every call.
            CompanyLabelToolTip = new ToolTip();
            Clear();
        }

        private ToolTip CompanyLabelToolTip { get; set; }

        private string CompanyName { get; set; }

        private string SourceName { get; set; }

        private string TargetName { get; set; }

        /// <summary>
        /// Empty strings, not null, are stored, so Update leaves both labels blank and
        /// SetVersionNumber shows the version.
        /// </summary>
        public void Clear()
        {
            CompanyName = string.Empty;
            SourceName = string.Empty;
            TargetName = string.Empty;
            Update();
        }

        public void SetCompanyName(string companyName)
        {
            CompanyName = companyName;
            Update();
        }

        public void SetMigrationPath(string migrationSource, string migrationTarget)
        {
            SourceName = migrationSource;
            TargetName = migrationTarget;
            Update();
        }

        private void Update()
        {
            // Banner Info - Company Name
            var companyText = string.Format(ResourceUtil.GetString("BannerInfo_Company"), CompanyName);
            companyText = FormatLabelText(companyText, lblCompany);
            // The text is formatted even for a blank name but only shown when the name is not
            // blank; the tooltip always gets the raw name, so an empty name gives an empty
            // tooltip.
            lblCompany.Text = !CompanyName.IsBlank()
                                  ? companyText
                                  : string.Empty;
            CompanyLabelToolTip.SetToolTip(lblCompany, CompanyName);

            // Banner Info - Migration Source and Target
            var migrationPathPostFix = string.Empty;

            // Source and target parts are added independently; with only a target the text starts
            // with a space, which the Trim in FormatLabelText removes.
            if (SourceName.Length > 0)
                migrationPathPostFix += string.Format(ResourceUtil.GetString("MigrationTool_FromSource"), SourceName);

            if (TargetName.Length > 0)
                migrationPathPostFix += " " + string.Format(ResourceUtil.GetString("MigrationTool_ToTarget"), TargetName);

            lblMigrationPath.Text = FormatLabelText(migrationPathPostFix, lblMigrationPath);

            
            // Set the Version number at the time of load without
            // any info other than version
            SetVersionNumber();
        }

        private void SetVersionNumber()
        {
            // Runs last in Update, so it overwrites the company label; once any of the three
            // values is non-blank, the version is no longer shown.
            if (CompanyName.IsBlank() && 
                SourceName.IsBlank() &&
                TargetName.IsBlank())
            {
                lblCompany.Text = RunTimeVersion();                
            }
        }

        private string FormatLabelText(string text, Label label)
        {
            // Shortening comes before escaping, so the width is measured on the text as the label
            // draws it, because a label shows a doubled ampersand as one.
            var bannerText = ShortenStringToFitLabel(text, label);
            return EscapeLabelText(bannerText).Trim();
        }

        private string ShortenStringToFitLabel(string myString, Label label)
        {
            // Making a copy because TextRenderer.MeasureText with
            // TextFormatFlags.ModifyString will modify the input string
            var modifiedString = string.Copy(myString);

            // A height of 0 with EndEllipsis limits only the width: text wider than label.Width is
            // cut, ends in an ellipsis, and is written back into modifiedString.
            TextRenderer.MeasureText(modifiedString, label.Font, new Size(label.Width, 0),
                        TextFormatFlags.ModifyString | TextFormatFlags.EndEllipsis);

            return modifiedString;
        }

        private string EscapeLabelText(string message)
        {
            // A single ampersand in a label marks a mnemonic and is not drawn; doubling it makes a
            // name such as "A & B" display its ampersand.
            return message.Replace("&", "&&");
        }

        private string RunTimeVersion()
        {
            // Reads the file version of the assembly this code is compiled into.
            var assemblyLocation = Assembly.GetExecutingAssembly().Location;
            var myFileVersionInfo = FileVersionInfo.GetVersionInfo(assemblyLocation);
            return string.Format(ResourceUtil.GetString("MigrationTool_Version"), 
                myFileVersionInfo.FileVersion);
        }

    }
}

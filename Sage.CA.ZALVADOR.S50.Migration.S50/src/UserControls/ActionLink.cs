using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// A link shown in a message toast that opens a file, for example the errors report.
    /// </summary>
    public class ActionLink : LinkLabel
    {
        public ActionLink()
        {
            LinkClicked += (sender, e) => new RunFileAsProcess(ActionFileName).Run();
        }

        /// <summary>
        /// The text of the link.
        /// </summary>
        public string ActionText
        {
            get { return Text; }
            set { Text = value; }
        }

        /// <summary>
        /// The file the link opens; nothing is opened while it is null or the file is missing.
        /// </summary>
        public string ActionFileName { get; set; }
    }
}

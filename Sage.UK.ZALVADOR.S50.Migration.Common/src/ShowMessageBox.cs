/*
 * A completion action that shows MainText in a Windows Forms message box titled HeaderText, and
 * shows nothing when MainText is blank.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    using System.Windows.Forms;

    public class ShowMessageBox : Contracts.ICompletionAction
    {
        public ShowMessageBox()
        {
        }

        public ShowMessageBox(string mainText, string headerText)
        {
            MainText = mainText;
            HeaderText = headerText;
        }

        public string MainText { get; set; }

        public string HeaderText { get; set; }

        public void Run()
        {
            // Only MainText decides whether the box appears; a blank HeaderText still shows it.
            if (!string.IsNullOrWhiteSpace(MainText)) MessageBox.Show(MainText, HeaderText);
        }
    }
}

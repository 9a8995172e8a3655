/*
 * A WinForms label that passes every assigned Text through ResourceUtil.ReplaceString, so the
 * getter returns the replaced value.
 */
using System.Windows.Forms;

using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;



namespace Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects
{
    public class LocalizedLabel : Label
    {
        public override string Text
        {
            get { return base.Text; }
            set { base.Text = ResourceUtil.ReplaceString(value); }
        }
    }
}

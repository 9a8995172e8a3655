/*
 * Makes a LinkLabel from text holding an HTML-style anchor. Setting Text cuts the anchor out,
 * keeps its href, puts the anchor's inner text in its place and sets LinkArea over that span.
 * Clicking the link starts the stored href with Process.Start.
 */
using System;
using System.Windows.Forms;
using System.Diagnostics;
using System.Xml.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// This control makes a hyperlink from a <a href="">Label</a> tag in your application’s resource file
    /// </summary>
    public class S50CAHyperlinkLabel :LinkLabel
    {
        #region Private Fields
        /// <summary>
        /// Holds the href taken from the anchor; stays empty until text holding an anchor with "href" is set.
        /// </summary>
        private string _hyperlink = string.Empty;
        private const string ANCHER_START = "<a";
        private const string ANCHER_END = "/a>";
        private const string HERF_TAG = "href";
        #endregion

        #region Public Properties
        public override string Text
        {
            get   { return base.Text; }
           
            set
            {
                // Example: "See <a href='x'>help</a> now" gives start 4 and end = index of "/a>" +
                // 3. The anchor is parsed with XElement.Parse, so it must be well-formed XML. The
                // shown text becomes "See help now" with LinkArea(4, 4).
                if (value.Contains(HERF_TAG) && value.Contains(ANCHER_START) && value.Contains(ANCHER_END))
                {
                    var start = value.IndexOf(ANCHER_START);
                    var end = value.IndexOf(ANCHER_END) + ANCHER_END.Length;
                    var anchor = value.Substring(start, end - start);
                    var anchorXml = XElement.Parse(anchor);
                    this._hyperlink = anchorXml.Attribute(HERF_TAG).Value.Trim();

                    var labelValue = anchorXml.FirstNode.ToString();
                    base.Text = value.Replace(anchor, labelValue);
                    this.LinkArea = new LinkArea(start, labelValue.Length);
                }
                else
                {
                    base.Text = value;
                    // Plain text gets an empty link area; _hyperlink is not cleared and keeps any
                    // earlier value.
                    this.LinkArea = new LinkArea(0, 0);
                }
            }       
        }
        #endregion
        # region Private Methods
        protected override void OnLinkClicked(LinkLabelLinkClickedEventArgs e)
        {
            if (!string.IsNullOrEmpty(this._hyperlink))
                Process.Start(this._hyperlink);
            base.OnLinkClicked(e);
        }
        #endregion
    }
}

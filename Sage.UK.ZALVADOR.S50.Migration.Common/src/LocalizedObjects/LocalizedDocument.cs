/*
 * An iTextSharp Document whose metadata methods pass each string through
 * ResourceUtil.ReplaceString before calling the matching base method. These methods hide the base
 * methods rather than override them. The replacement therefore happens only when the call is made
 * through a LocalizedDocument reference, and a call through a plain Document variable reaches the
 * base method with the text unchanged.
 */
using iTextSharp.text;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;



namespace Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects
{
    public class LocalizedDocument : Document
    {
        public LocalizedDocument(Rectangle pageSize) : base(pageSize)
        { }

        public LocalizedDocument(Rectangle pageSize, float marginLeft, float marginRight, float marginTop, float marginBottom) : base (pageSize, marginLeft, marginRight, marginTop, marginBottom)
        { }

        public new bool AddAuthor(string author)
        {
            return base.AddAuthor(ResourceUtil.ReplaceString(author));
        }

        public new bool AddCreator(string creator)
        {
            return base.AddCreator(ResourceUtil.ReplaceString(creator));
        }

        public new bool AddHeader(string name, string content)
        {
            // Both the header name and its content are replaced, not only the content.
            return base.AddHeader(ResourceUtil.ReplaceString(name), ResourceUtil.ReplaceString(content));
        }

        public new bool AddKeywords(string keywords)
        {
            return base.AddKeywords(ResourceUtil.ReplaceString(keywords));
        }

        public new bool AddSubject(string subject)
        {
            return base.AddSubject(ResourceUtil.ReplaceString(subject));
        }

        public new bool AddTitle(string title)
        {
            return base.AddTitle(ResourceUtil.ReplaceString(title));
        }
    }
}

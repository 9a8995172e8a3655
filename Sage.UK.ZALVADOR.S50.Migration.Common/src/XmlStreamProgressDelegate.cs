/*
 * Handler signature taking a sender and XmlStreamProgressEventArgs named vi.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public delegate void XmlStreamProgressDelegate(object sender, XmlStreamProgressEventArgs vi);
    }

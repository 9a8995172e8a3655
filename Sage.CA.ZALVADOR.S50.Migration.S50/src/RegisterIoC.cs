using System.Xml;
using System.Text;
using Ninject.Modules;
using Ninject.Activation;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    ///   Registry of all mappings for the DI framework
    /// </summary>
    public class RegisterIoC : NinjectModule
    {
        private readonly XmlDocument       _docMapping;
        private readonly IPageContentHandler _pageContent;
        private readonly string _dataPath;

        public RegisterIoC(string dataPath = null, XmlDocument docMapping = null, IPageContentHandler pageContent = null)
        {
            _docMapping  = docMapping;
            _pageContent = pageContent;
            _dataPath = dataPath;
        }

        public override void Load()
        {
            // Map instance
            Kernel.Bind<XmlDocument>().ToMethod(context => _docMapping);
            Kernel.Bind<IPageContentHandler>().ToMethod(context => _pageContent);

            // Resolve the location of the middle ground file
            Kernel.Bind<string>().ToMethod(_ => _dataPath + ".txt");

            // Map an XML text writer
            Kernel.Bind<XmlWriter>().ToConstructor(x => new XmlTextWriter(x.Inject<string>(), Encoding.UTF8));

            // Register exporter
            Kernel.Bind<IExportWriter>().To<XMLExportWriter>();
        }
    }
}

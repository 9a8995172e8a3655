// Namespaces this part's using directives name that hold no types; declared here so the usings
// resolve.
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.DAL { }
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Utility { }
namespace Sage.CA.ZALVADOR.Migration.Wizard.Converters { }
namespace Sage.CA.ZALVADOR.Migration.Wizard.Model { }

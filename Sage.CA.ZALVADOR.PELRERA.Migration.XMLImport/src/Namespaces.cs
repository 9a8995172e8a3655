// Namespaces this part's using directives name that hold no types; declared here so the usings
// resolve.
namespace Sage.UK.ZALVADOR.S50.Migration.Common.XML { }
namespace Sage.UK.ZALVADOR.S50.Migration.Wizard.Properties { }

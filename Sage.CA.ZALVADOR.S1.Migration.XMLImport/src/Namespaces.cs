// Namespace this part's using directives name that holds no types; declared here so the using
// resolves.
namespace Sage.UK.ZALVADOR.Migration.Wizard.Diagnostics { }

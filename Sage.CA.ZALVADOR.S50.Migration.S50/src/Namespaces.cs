// Namespaces this part's using directives name that hold no types; declared here so the usings
// resolve.
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo { }
namespace Sage.CA.ZALVADOR.S50.Migration.S50.DataAccess { }
namespace Sage.CA.ZALVADOR.S50.Migration.Common.Extensions { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Entity { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Entities.XmlObjects { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Exceptions { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Utilities { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Reporting { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Core.Mapping { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Pages { }
namespace Sage.UK.ZALVADOR.S50.Migration.S50.Core.Contracts { }
namespace Sage.UK.ZALVADOR.S50.Migration.S50.Core.Entities.Contract { }
namespace Sage.UK.ZALVADOR.S50.Migration.Wizard.Utilities { }

// Namespaces this part's using directives name that hold no types; declared here so the usings
// resolve.
namespace Sage.UK.ZALVADOR.S50.Migration.Common.ExportBridge { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.PdfReports { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Sage50 { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.CodeMapping { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.CodeMapping.Sage50 { }
namespace Sage.UK.ZALVADOR.S50.Migration.Departments { }
namespace Sage.UK.ZALVADOR.S50.Migration.CustomersSuppliers { }
namespace Sage.UK.ZALVADOR.S50.Migration.OpeningBalances { }
namespace Sage.UK.ZALVADOR.S50.Migration.Transactions { }
namespace Sage.UK.ZALVADOR.S50.Migration.Employees { }
namespace Sage.UK.ZALVADOR.S50.Migration.Contracts { }
namespace Sage.UK.ZALVADOR.ELRIVEX.Migration.Common.Messages { }
namespace Sage.UK.ZALVADOR.ELRIVEX.Migration.Common.Resources { }

// Namespaces this part's using directives name that hold no types; declared here so the usings
// resolve.
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Mapper { }
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Target { }
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Mappers { }
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Spreadsheets.Readers { }
namespace Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Mappers { }
namespace Sage.UK.ZALVADOR.S50.Migration.Common.OpenXml.Spreadsheet { }
